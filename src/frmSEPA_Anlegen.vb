Imports ADODB
Imports System.IO
Imports System.Text

Public Class frmSEPA_Anlegen

    ''' <summary>
    ''' Holds every debit row, whichever way it was loaded; NewDataTable fixes the column order that
    ''' all index-based accesses rely on.
    ''' </summary>
    Dim DTable As New DataTable
    ''' <summary>
    ''' Sorted view that the grid is bound to after loading, so grid row indices follow the sort
    ''' order, not the DTable order.
    ''' </summary>
    Dim DView As DataView
    Dim RowStore As DataRow

    ''' <summary>
    ''' Counters for the statistics message in btnBeitrEinziehen; they are reset before the WriteRow
    ''' loop and increased only inside WriteRow.
    ''' </summary>
    Dim StatiBtg, StatiKto, StatiPlus, StatiZahler, StatiRCUR As Int16
    ''' <summary>
    ''' True once rows came from a SEPA file; only then does btnDatRead offer to merge a further
    ''' file. btnDelete and btnBeitrEinziehen reset it.
    ''' </summary>
    Dim FileWasRead As Boolean
    ''' <summary>
    ''' Balance (KTO) and contribution (BTG) field names, derived from the account combo text by
    ''' KTOBTGName.
    ''' </summary>
    Dim BTGFeld, KTOFeld As String
    ''' <summary>
    ''' Selects the namespace and schema name in WriteExportFile_Head; it must match one of the Case
    ''' values there ("2.5", "2.7", "3.0", "3.3").
    ''' </summary>
    Dim SEPAVersion As String = "3.3" 'Muss eingestellt sein!!!

    ''' <summary>
    ''' Restores the window layout, fills the account list, sets default creation and due dates and
    ''' reloads the creditor data saved by btnDatWrite.
    ''' </summary>
    Private Sub frmSEPA_Anlegen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim TText As String
        Dim II As Int16

        Call SetHelpTopic(Me, "MenuMitglieder_Einzug-SEPA")

        'Fontgröße einstellen
        Call SetControlFont(Me)

        Dim toolTip1 As New System.Windows.Forms.ToolTip()
        TText = "Zusammenfassen nur mit eingelesenen Dateien!"
        toolTip1.SetToolTip(Me.groupBearbeiten, TText)
        toolTip1.SetToolTip(Me.btnAdd, TText)
        toolTip1.SetToolTip(Me.btnDelete, TText)
        toolTip1.SetToolTip(Me.btnRemove, TText)

        ' Paired with OptionPutLocation in FormClosing, which stores the same location data when
        ' the form closes.
        Call OptionGetLocation(Me, "")
        dgridSEPA.Font = GloFontRegular

        'Drop-down-Konto-Namen erstellen
        If GloDBLocalOrServer <> "" Then Call SollIstFillCombo(coxKonto, 3, "Mitglieder")
        ' The collection group, the table and the grid setup follow the combo's enabled state;
        ' without a database string the combo is not filled here.
        groupEinzug.Enabled = coxKonto.Enabled
        If coxKonto.Enabled Then
            Call NewDataTable()
            Call NewDataGrid()
        End If

        'Erstellt- und Fälligkeitsdatum anzeigen
        dtpDatErstellt.CustomFormat = "dd'.'MM'.'yyyy"
        dtpDatFällig.CustomFormat = "dd'.'MM'.'yyyy"
        ' DayOfWeek runs from Sunday = 0 to Saturday = 6, so only a Saturday gives a positive
        ' offset (6 - 5 = 1) and moves the creation date on by one day; other days keep it.
        II = dtpDatErstellt.Value.DayOfWeek - 5
        If II > 0 Then dtpDatErstellt.Value = DateAdd(DateInterval.DayOfYear, II, dtpDatErstellt.Value)
        ' Due date is creation date plus 3 days, or plus 5 when the creation day is Thursday,
        ' Friday or Saturday. Example: Monday gives Thursday, Thursday gives the following
        ' Tuesday.
        II = 3
        If dtpDatErstellt.Value.DayOfWeek > DayOfWeek.Wednesday Then II = II + 2
        dtpDatFällig.Value = DateAdd(DateInterval.DayOfYear, II, dtpDatErstellt.Value)

        ' These option keys are written by btnDatWrite, so the last exported creditor data
        ' reappears here.
        teBIC.Text = OptionGet("SEPA_BIC")
        teIBAN.Text = OptionGet("SEPA_IBAN")
        teGläubID.Text = OptionGet("SEPA_ID")
        teVerN.Text = Trim(OptionGet("SEPA_Verein"))
        teZwck.Text = Trim(OptionGet("SEPA_Zweck"))
    End Sub

    Private Sub myCL_MyClick() Handles myCL.MyClick
        Close()
    End Sub

    Private Sub frmSEPA_Anlegen_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Call OptionPutLocation(Me, "")
    End Sub

    Private Sub dgridDTAUS_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgridSEPA.Resize

        DataGridView_Resize(dgridSEPA, 0)
    End Sub

    Private Sub coxKonto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles coxKonto.KeyPress

        ' Escape in the account combo closes the form.
        If Asc(e.KeyChar) = Keys.Escape Then Close()
    End Sub

    ''' <summary>
    ''' Reads a SEPA file into DTable by calling SEPA_GetRecord with the modes FILE, OPEN, HEADER,
    ''' READ (repeated) and CLOSE, in that order, all on the same header and record structures.
    ''' </summary>
    Private Sub btnDatRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDatRead.Click
        '
        Dim FirstMerge As Boolean
        Dim SEPARec As New SEPARecord
        Dim SEPAHead As SEPAHeader
        Dim InR As DataRow
        Dim ID As Integer

        ' Both structures start empty, so a field that SEPA_GetRecord does not fill stays ""
        ' rather than keeping an earlier value.
        SEPARec.Name = ""
        SEPARec.ID = ""
        SEPARec.Betrag = 0
        SEPARec.Zweck = ""
        SEPARec.BIC = ""
        SEPARec.IBAN = ""
        SEPARec.DOS = ""
        SEPAHead.File = ""
        SEPAHead.pain = ""
        SEPAHead.Erstellt = ""
        SEPAHead.Fällig = ""
        SEPAHead.Summe = ""
        SEPAHead.Anzahl = ""
        SEPAHead.Verein = ""
        SEPAHead.Zweck = ""
        SEPAHead.Name = ""
        SEPAHead.IBAN = ""
        SEPAHead.BIC = ""
        SEPAHead.GläubigerID = ""
        SEPAHead.SeqType = ""

        ' FILE is called before OPEN; an empty File after OPEN means no file was chosen and
        ' nothing is changed.
        Call SEPA_GetRecord("FILE", SEPAHead, SEPARec, "")

        'Datei-Zugriff öffnen
        Call SEPA_GetRecord("OPEN", SEPAHead, SEPARec, "")
        If SEPAHead.File = "" Then Exit Sub

        ' Merging is offered only when the grid has rows that came from a file; otherwise
        ' FirstMerge stays False and the table is replaced.
        If dgridSEPA.Rows.Count > 0 And FileWasRead Then
            FirstMerge = (MessageBox.Show("Wollen Sie die neuen Daten den bereits eingelesenen hinzufügen?",
                                          "SEPA-Dateien zusammenfügen", MessageBoxButtons.YesNo,
                                          MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes)
        End If

        ' With a merge, the file names are chained in the label and the account combo and posting
        ' button are disabled; for a single file they are enabled only when a database is set.
        If FirstMerge Then
            With labFileName
                .Text = .Text & " + " & SEPAHead.File
            End With
            coxKonto.Enabled = False
            btnKtoBerichtigen.Enabled = False
        Else
            labFileName.Text = SEPAHead.File
            coxKonto.Enabled = (GloDBLocalOrServer <> "")
            btnKtoBerichtigen.Enabled = (GloDBLocalOrServer <> "")
        End If
        ' Creditor fields are cleared so that they show only the values from this file's header.
        teBIC.Text = ""
        teIBAN.Text = ""
        teGläubID.Text = ""
        teVerN.Text = ""
        teZwck.Text = ""

        'Header eintragen
        Call SEPA_GetRecord("HEADER", SEPAHead, SEPARec, "")
        ' The pain value is compared without a "pain." prefix: first three characters give the
        ' message type, Mid from position 5 the version. Example "008.003.02": Left gives "008",
        ' Mid gives "003.02", so 2.7 is shown.
        If Microsoft.VisualBasic.Left(SEPAHead.pain, 3) = "008" Then
            laNachricht.Text = "Basislastschrift"
        End If
        If Microsoft.VisualBasic.Mid(SEPAHead.pain, 5) = "002.02" Then
            laVersnr.Text = "2.5"
        End If
        If Microsoft.VisualBasic.Mid(SEPAHead.pain, 5) = "003.02" Then
            laVersnr.Text = "2.7"
        End If
        If Microsoft.VisualBasic.Mid(SEPAHead.pain, 5) = "001.02" Then
            laVersnr.Text = "3.0"
        End If
        ' A GBIC suffix is checked last and wins. Example "008.001.02_GBIC_3": Mid gives
        ' "001.02_GBIC_3", which matches none of the three Mid tests, so only this test sets 3.3.
        If Microsoft.VisualBasic.Right(SEPAHead.pain, 7) = "_GBIC_2" Then
            laVersnr.Text = "3.2"
        End If
        If Microsoft.VisualBasic.Right(SEPAHead.pain, 7) = "_GBIC_3" Then
            laVersnr.Text = "3.3"
        End If

        ' A header without creation date is reported as a faulty GrpHdr and reading stops before
        ' the date pickers are set.
        If SEPAHead.Erstellt = "" Then FormatFehler("GrpHdr") : Exit Sub

        ' Relies on VB's implicit conversion of the header's date string to the picker's DateTime
        ' value.
        dtpDatErstellt.Value = SEPAHead.Erstellt
        dtpDatFällig.Value = SEPAHead.Fällig
        teVerN.Text = SEPAHead.Verein
        teIBAN.Text = IBAN_TextFormat(SEPAHead.IBAN)
        teBIC.Text = UCase(SEPAHead.BIC)
        teGläubID.Text = SEPAHead.GläubigerID

        ' When merging, the earlier rows stay and the new file's rows are appended.
        If Not FirstMerge Then DTable.Clear()
        'Rows eintragen
        Do
            ' Each READ fills SEPARec with the next transaction; an empty Name marks the end of
            ' the loop.
            Call SEPA_GetRecord("READ", SEPAHead, SEPARec, "")
            If SEPARec.Name <> "" Then
                InR = DTable.NewRow
                InR.Item(0) = SEPARec.Name
                InR.Item(1) = SEPARec.ID
                InR.Item(2) = SEPARec.DOS
                InR.Item(3) = SEPARec.Betrag
                InR.Item(4) = SEPARec.Zweck
                InR.Item(5) = SEPARec.BIC
                InR.Item(6) = SEPARec.IBAN
                DTable.Rows.Add(InR)
            End If
        Loop Until SEPARec.Name = ""
        teZwck.Text = SEPAHead.Zweck

        'Datei-Zugriff schließen
        Call SEPA_GetRecord("CLOSE", SEPAHead, SEPARec, "")
        ' Counts all rows, including those kept from a merge.
        laSuDS.Text = DTable.Rows.Count
        ' Sorting by Name brings rows of the same payer next to each other for the duplicate check
        ' below.
        DView = New DataView(DTable)
        DView.Sort = "Name"
        dgridSEPA.DataSource = DView
        '
        If FirstMerge Then
            ' Walks the view in sorted order and compares each row's ID (column 1) with the
            ' previous row's; SEPARec.ID is reused to hold that previous ID. Grid index equals
            ' view index because the grid is bound to DView.
            dgridSEPA.ClearSelection()
            Dim DVRow As DataRowView
            For ID = 0 To DTable.Rows.Count - 1
                DVRow = DView.Item(ID)
                ' Example: sorted rows with IDs 7, 7, 9: the second row is selected and btnMerge
                ' is enabled, which later folds it into the row above.
                If SEPARec.ID = DVRow.Item(1) Then
                    btnMerge.Enabled = True
                    dgridSEPA.Rows(ID).Selected = True
                End If
                SEPARec.ID = DVRow.Item(1)
            Next
        End If
        btnAdd.Enabled = True
        btnDatWrite.Enabled = True
        groupAnzeige.Enabled = True
        groupVerarbeiten.Enabled = True
        FileWasRead = True
        ' Refreshes the total shown in laRCURSum.
        Call Count_SeqType()

    End Sub

    ''' <summary>
    ''' Writes the XML declaration, the Document root and the whole GrpHdr, then opens PmtInf and
    ''' writes all creditor data; PmtInf stays open for the transactions and is closed by
    ''' WriteExportFile_Foot. Anzahl and Summe go into both GrpHdr and PmtInf.
    ''' </summary>
    Private Sub WriteExportFile_Head(ByVal ExportFile As StreamWriter, ByVal SeqType As String,
                                     ByVal Anzahl As String, ByVal Summe As String)
        Dim tmpText, Erstellt, Versnr, Versnr2 As String
        Dim Verein, HierAbs, Nachricht, DatErstellt, DatFällig, WortKomb As String

        Versnr = ""
        Versnr2 = ""
        'pain.008.002.02 = Version 2.5
        'pain.008.003.02 = Version 2.7
        'pain.008.001.02 = Version 3.0
        'pain.008.001.02_GBIC_2 = Version 3.2
        'pain.008.001.02_GBIC_3 = Version 3.3
        Select Case SEPAVersion ' Einzustellende Version
            Case "2.5"
                Versnr = "pain.008.002.02"
            Case "2.7"
                Versnr = "pain.008.003.02"
            Case "3.0"
                Versnr = "pain.008.001.02"
            ' Version 3.3 uses the same namespace as 3.0; only the schema file name gains the
            ' suffix, e.g. schemaLocation "... pain.008.001.02 pain.008.001.02_GBIC_3.xsd".
            Case "3.3"
                Versnr = "pain.008.001.02"
                Versnr2 = "_GBIC_3"
            Case Else
                Stop
        End Select

        ' The creditor name is reduced to the SEPA character set and cut to 70 characters, the
        ' length the name elements accept.
        Verein = Microsoft.VisualBasic.Left(SEPA_Codierung(teVerN.Text, False), 70)
        DatErstellt = SEPA_DateNormToISO(dtpDatErstellt.Text, True)
        DatFällig = SEPA_DateNormToISO(dtpDatFällig.Text, False)
        ' Message ID combines product name, product version with dots removed and creation
        ' timestamp; example version "1.2.3" becomes "123".
        WortKomb = Application.ProductName & Replace(Application.ProductVersion, ".", "") & " " & DatErstellt
        ' Element text is concatenated without escaping; for name and remittance fields,
        ' SEPA_Codierung has already replaced "&" and every character outside its allowed set, so
        ' they carry no markup characters.
        ExportFile.WriteLine("<?xml version=" & """" & "1.0" & """" & " encoding=" & """" & "UTF-8" & """" & "?>")

        '<Document xmlns="urn:iso:std:iso:20022:tech:xsd:pain.008.001.02" xmlns:xsi="http://www.w3.org/2001/XMLSchema-instance" xsi:schemaLocation="urn:iso:std:iso:20022:tech:xsd:pain.008.001.02 pain.008.001.02.xsd">
        tmpText = "<Document xmlns=" & """" & "urn:iso:std:iso:20022:tech:xsd:" & Versnr & """"
        tmpText = tmpText & " xmlns:xsi=" & """" & "http://www.w3.org/2001/XMLSchema-instance" & """"
        tmpText = tmpText & " xsi:schemaLocation=" & """" & "urn:iso:std:iso:20022:tech:xsd:" & Versnr & " " & Versnr & Versnr2 & ".xsd" & """" & ">"
        ExportFile.WriteLine(tmpText)

        ExportFile.WriteLine("<CstmrDrctDbtInitn>")
        '
        'GrpHdr
        ExportFile.WriteLine("<GrpHdr>")
        ExportFile.WriteLine("   <MsgId>" & WortKomb & "</MsgId>") '<!-- Eindeutige Identifikation der Datei -->
        ExportFile.WriteLine("   <CreDtTm>" & DatErstellt & "</CreDtTm>") '<!-- ISO Datumsformat, z.B. 2015-09-30T08:30:00 -->
        ExportFile.WriteLine("   <NbOfTxs>" & Anzahl & "</NbOfTxs>") '<!-- Anzahl der Lastschriften -->
        ExportFile.WriteLine("   <CtrlSum>" & Summe & "</CtrlSum>") '<!-- Summe aller Einzahlungen, aber nicht bei festem Mindestbetrag -->
        '
        ExportFile.WriteLine("   <InitgPty>")
        ExportFile.WriteLine("   <Nm>" & Verein & "</Nm>") '<!-- Name des Zahlungsempfängers -->
        ExportFile.WriteLine("   </InitgPty>")
        '
        ExportFile.WriteLine("</GrpHdr>")
        '
        'PmtInf
        ExportFile.WriteLine("<PmtInf>")
        ' The payment information ID is the creditor IBAN without spaces, the same value as in
        ' CdtrAcct below.
        ExportFile.WriteLine("   <PmtInfId>" & teIBAN.Text.Replace(" ", "") & "</PmtInfId>") '<!-- IBAN des Zahlungempfängers -->
        ExportFile.WriteLine("   <PmtMtd>DD</PmtMtd>") '<!-- Fester Code "DirectDebit" -->
        ExportFile.WriteLine("   <BtchBookg>true</BtchBookg>") '<!-- Nicht einzeln buchen -->
        ExportFile.WriteLine("   <NbOfTxs>" & Anzahl & "</NbOfTxs>") '<!-- Anzahl der Lastschriften -->
        ExportFile.WriteLine("   <CtrlSum>" & Summe & "</CtrlSum>") '<!-- Summe aller Einzahlungen, aber nicht bei festem Mindestbetrag -->
        ExportFile.WriteLine("   <PmtTpInf>")
        'Service
        ExportFile.WriteLine("   <SvcLvl>")
        ExportFile.WriteLine("   <Cd>SEPA</Cd>") '<!-- Fester Code -->
        ExportFile.WriteLine("   </SvcLvl>")
        '
        'Lastschriftart
        ExportFile.WriteLine("   <LclInstrm>")
        ExportFile.WriteLine("   <Cd>CORE</Cd>") '<!-- Fester Code -->
        ExportFile.WriteLine("   </LclInstrm>")
        '
        'Sequence-Art
        ExportFile.WriteLine("   <SeqTp>RCUR</SeqTp>") '<!-- Fester Code -->
        '
        ExportFile.WriteLine("   </PmtTpInf>")
        '
        'Fälligkeitsdatum
        ExportFile.WriteLine("   <ReqdColltnDt>" & DatFällig & "</ReqdColltnDt>") '<!-- ISO-Datum, z.B.: 2015-10-20 -->
        '
        'Versender: Verein
        ExportFile.WriteLine("   <Cdtr>")
        ExportFile.WriteLine("   <Nm>" & Verein & "</Nm>") '<!-- Name des Zahlungsempfängers -->
        ExportFile.WriteLine("   </Cdtr>")
        '
        'Versender: Konto
        ExportFile.WriteLine("   <CdtrAcct>")
        ExportFile.WriteLine("      <Id>")
        ExportFile.WriteLine("         <IBAN>" & teIBAN.Text.Replace(" ", "") & "</IBAN>") '<!-- IBAN des Zahlungempfängers -->
        ExportFile.WriteLine("      </Id>")
        ExportFile.WriteLine("   </CdtrAcct>")
        '
        'Versender: Bank
        ExportFile.WriteLine("   <CdtrAgt>")
        ExportFile.WriteLine("      <FinInstnId>")
        ExportFile.WriteLine("         <BIC>" & teBIC.Text & "</BIC>") '<!-- BIC des Zahlungempfängers -->
        ExportFile.WriteLine("      </FinInstnId>")
        ExportFile.WriteLine("   </CdtrAgt>")
        '
        'Bankgebühren
        ExportFile.WriteLine("   <ChrgBr>SLEV</ChrgBr>") '<!-- Fester Code -->
        '
        ExportFile.WriteLine("   <CdtrSchmeId>")
        ExportFile.WriteLine("   <Id>")
        ExportFile.WriteLine("      <PrvtId>")
        ExportFile.WriteLine("         <Othr>")
        ExportFile.WriteLine("         <Id>" & teGläubID.Text & "</Id>") ' <!-- ID des Zahlungsempfängers -->
        ExportFile.WriteLine("         <SchmeNm>")
        ExportFile.WriteLine("         <Prtry>SEPA</Prtry>") ' <!-- Fester Code -->
        ExportFile.WriteLine("         </SchmeNm>")
        ExportFile.WriteLine("         </Othr>")
        ExportFile.WriteLine("      </PrvtId>")
        ExportFile.WriteLine("   </Id>")
        ExportFile.WriteLine("   </CdtrSchmeId>")

    End Sub

    ''' <summary>
    ''' Asks for the export path, starting in the database's folder with the name "SEPA"; returns ""
    ''' when the dialog is cancelled.
    ''' </summary>
    Private Function GetSEPAFiles() As String

        Dim Dateipfad As String

        Dateipfad = "SEPA"
        SaveFileDialog1.CheckFileExists = False
        ' No overwrite prompt here because SEPAOverwrite asks itself and deletes the old file.
        SaveFileDialog1.OverwritePrompt = False
        SaveFileDialog1.FileName = Dateipfad
        SaveFileDialog1.Title = "SEPA Lastschriftdatei"
        SaveFileDialog1.Filter = "Datei (*.xml)|*.xml|Alle Dateien|*.*"
        SaveFileDialog1.InitialDirectory = PathName(GloDBLocalOrServer)

        If SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Dateipfad = SaveFileDialog1.FileName

            ' The extension check ignores case: "Mai" becomes "Mai.xml", "x.XML" stays as it is.
            If LCase(Microsoft.VisualBasic.Right(Dateipfad, 4)) <> ".xml" Then
                Dateipfad = Dateipfad & ".xml"
            End If
        Else
            Dateipfad = ""
        End If

        Return Dateipfad
    End Function

    ''' <summary>
    ''' Returns the path unchanged when the file does not exist, "" when the user refuses to
    ''' overwrite it.
    ''' </summary>
    Private Function SEPAOverwrite(ByVal F As String) As String

        If Dir(F) <> "" Then
            If MessageBox.Show("Soll die Datei überschrieben werden?", "SEPA-Datei " & FileNameOnly(F),
               MessageBoxButtons.OKCancel, MessageBoxIcon.Question,
               MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.OK Then
                ' The existing file is deleted before writing, so a later write failure leaves no
                ' old file behind.
                Kill(F)
            Else
                F = ""
            End If
        End If
        Return F

    End Function

    ''' <summary>
    ''' Validates the parameters, chooses the file, stores creditor data as options, then writes
    ''' head, one DrctDbtTxInf per row with a positive amount, and foot.
    ''' </summary>
    Private Sub btnDatWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDatWrite.Click
        '
        Dim ExportFileDateiname As String
        Dim CodeAbs As String
        Dim CurDate As String

        ' Blocks the export when the divisor or any creditor field is missing, also for rows read
        ' from a file.
        If ParaError() Then Exit Sub

        'Dateinamen ermitteln
        ExportFileDateiname = GetSEPAFiles()
        If ExportFileDateiname = "" Then Exit Sub
        ExportFileDateiname = SEPAOverwrite(ExportFileDateiname)
        If ExportFileDateiname = "" Then Exit Sub

        labFileName.Text = FileNameOnly(ExportFileDateiname) & " Lastschriften"

        'Aktuelles Datum einsetzen
        CurDate = SEPA_DateNormToISO(dtpDatErstellt.Text, True)

        'Daten vorher in Optionen schreiben
        If GloDBLocalOrServer <> "" Then
            ' Saved only with a database; Load reads these same keys back.
            Call OptionPut("SEPA_BIC", teBIC.Text)
            Call OptionPut("SEPA_IBAN", teIBAN.Text)
            Call OptionPut("SEPA_ID", teGläubID.Text)
            Call OptionPut("SEPA_Verein", teVerN.Text)
            Call OptionPut("SEPA_Zweck", teZwck.Text)
        End If
        Dim II As Int16    'Zahl der RCUR-Lastschriften
        Dim RCURSum As String = 0    'Summe der RCUR-Lastschriften

        ' Row count is taken from DTable, so rows are written in table order, not in the grid's
        ' sort order.
        II = DTable.Rows.Count
        Count_SeqType()
        Dim AnzRCUR As Int16 = 0
        Dim SumRCUR As Decimal = 0
        ' Only rows with an amount above zero are counted and summed, the same test used when
        ' writing, so NbOfTxs and CtrlSum match the written transactions; zeroed rows from
        ' btnMerge drop out.
        For Each SumRow As DataRow In DTable.Rows
            If SumRow(3) > 0 Then
                AnzRCUR = AnzRCUR + 1
                SumRCUR = SumRCUR + SumRow(3)
            End If
        Next
        ' The German decimal comma is turned into the dot the XML expects; no thousands separator
        ' is produced. Example: 1234.5 formats as "1234,50" and is written as "1234.50".
        RCURSum = Format(SumRCUR, "######0.00").Replace(",", ".")
        '
        Dim FileDRow As DataRow
        Dim AssRow As Integer
        Dim FileDName As String
        Dim FileDAdr As String
        Dim FileDDOS As String
        Dim FileDBet As String
        Dim FileDBuch As String
        Dim FileDBIC As String
        Dim FileDIBAN As String

        ' UTF-8 without byte-order mark, matching the encoding named in the declaration; False
        ' overwrites rather than appends.
        Dim ExportFileDSSEPA As New StreamWriter(ExportFileDateiname, False, New UTF8Encoding(False))
        Try
            Call WriteExportFile_Head(ExportFileDSSEPA, "RCUR", AnzRCUR, RCURSum)
            ' The common remittance prefix is cut to 69 characters; setting the text box re-runs
            ' its TextChanged check.
            teZwck.Text = Microsoft.VisualBasic.Left(teZwck.Text, 69)
            ProgressBar1.Visible = True

            For AssRow = 0 To II - 1
                FileDRow = DTable.Rows(AssRow)
                ' Rows with zero or negative amount are skipped but still advance the progress
                ' bar.
                If FileDRow(3) > 0 Then
                    'Erwartete Spalten in Reihenfolge (DataGridWidth%(1 To 7))
                    '0 Name (Konto), 1 ID (MNr), 2 Datum, 3 Betrag, 4 Verwendungszweck,
                    '5 BIC, 6 IBAN
                    'Array-Index           0      1     2     3     4      5    6
                    FileDName = Microsoft.VisualBasic.Left(FileDRow(0), 70)
                    ' The ID is cut to 35 characters and used both as mandate ID and, after the
                    ' date and "/", as EndToEndId.
                    FileDAdr = Microsoft.VisualBasic.Left(FileDRow(1), 35)
                    FileDDOS = SEPA_DateNormToISO(FileDRow(2), False)
                    ' Same dot conversion as the control sum, so each amount and CtrlSum use one
                    ' number format.
                    FileDBet = Format(CDec(FileDRow(3)), "#####0.00").Replace(",", ".")
                    ' Rows added by btnAdd or read from a file can have an empty Verwendungszweck
                    ' cell.
                    If IsDBNull(FileDRow(4)) Then
                        FileDBuch = ""
                    Else
                        FileDBuch = Microsoft.VisualBasic.Left(SEPA_Codierung(FileDRow(4), False), 69)
                    End If
                    FileDBIC = FileDRow(5)
                    FileDIBAN = FileDRow(6).Replace(" ", "")
                    ExportFileDSSEPA.WriteLine("   <DrctDbtTxInf>")
                    ExportFileDSSEPA.WriteLine("      <PmtId>")
                    ExportFileDSSEPA.WriteLine("         <EndToEndId>" & CurDate & "/" & FileDAdr & "</EndToEndId>") '<!-- Eindeutige Identfikation der Lastschrift -->
                    ExportFileDSSEPA.WriteLine("      </PmtId>")
                    ExportFileDSSEPA.WriteLine("      <InstdAmt Ccy=""EUR"">" & FileDBet & "</InstdAmt>") '<!-- Betrag (es wird nicht auf den Kontostand reduziert) -->
                    ExportFileDSSEPA.WriteLine("      <DrctDbtTx>")
                    ExportFileDSSEPA.WriteLine("         <MndtRltdInf>")
                    ExportFileDSSEPA.WriteLine("         <MndtId>" & FileDAdr & "</MndtId>") '<!-- eindeutige MNr. -->
                    ExportFileDSSEPA.WriteLine("         <DtOfSgntr>" & FileDDOS & "</DtOfSgntr>") '<!-- Datum des Mandats -->
                    ExportFileDSSEPA.WriteLine("         <AmdmntInd>false</AmdmntInd>") '<!-- Fester Code -->
                    ExportFileDSSEPA.WriteLine("         </MndtRltdInf>")
                    ExportFileDSSEPA.WriteLine("      </DrctDbtTx>")
                    ExportFileDSSEPA.WriteLine("      <DbtrAgt>")
                    ExportFileDSSEPA.WriteLine("         <FinInstnId>")
                    ExportFileDSSEPA.WriteLine("         <BIC>" & FileDBIC & "</BIC>") ' <!-- BIC der Kontoverbindung -->
                    ExportFileDSSEPA.WriteLine("         </FinInstnId>")
                    ExportFileDSSEPA.WriteLine("      </DbtrAgt>")
                    ExportFileDSSEPA.WriteLine("      <Dbtr>")
                    ExportFileDSSEPA.WriteLine("         <Nm>" & SEPA_Codierung(FileDName, False) & "</Nm>") '<!-- Name d. Kontoinhabers -->
                    ExportFileDSSEPA.WriteLine("      </Dbtr>")
                    ExportFileDSSEPA.WriteLine("      <DbtrAcct>")
                    ExportFileDSSEPA.WriteLine("         <Id>")
                    ExportFileDSSEPA.WriteLine("         <IBAN>" & FileDIBAN & "</IBAN>") '<!-- IBAN der Kontoverbindung -->
                    ExportFileDSSEPA.WriteLine("         </Id>")
                    ExportFileDSSEPA.WriteLine("      </DbtrAcct>")
                    ExportFileDSSEPA.WriteLine("      <RmtInf>")
                    ' Remittance text is the global prefix, "//", then the row text, once more
                    ' reduced to the SEPA character set; both parts were cut to 69 characters
                    ' before.
                    CodeAbs = SEPA_Codierung(teZwck.Text & "//" & FileDBuch, False)
                    ExportFileDSSEPA.WriteLine("      <Ustrd>" & CodeAbs & "</Ustrd>")
                    ExportFileDSSEPA.WriteLine("      </RmtInf>")
                    ExportFileDSSEPA.WriteLine("   </DrctDbtTxInf>")

                End If
                FileDRow = Nothing
                ' II is at least 1 inside the loop, so the percentage cannot divide by zero;
                ' DoEvents keeps the form repainting during the write.
                ProgressBar1.Value = ((AssRow + 1) / II) * 100
                Application.DoEvents()
            Next AssRow

            Call WriteExportFile_Foot(ExportFileDSSEPA)
        Finally
            ' WriteExportFile_Foot has already closed the writer on success; this close releases
            ' the file when writing throws.
            ExportFileDSSEPA.Close()
        End Try
        ' Reports only the transactions actually written, not all table rows.
        laRCURAnz.Text = CStr(AnzRCUR) & " Lastschriften"

        CodeAbs = "Der Dateiname ist:" & vbCrLf & ExportFileDateiname & " mit " & laRCURAnz.Text

        MessageBox.Show(CodeAbs, "Lastschriftdateien sind geschrieben.",
                        MessageBoxButtons.OK, MessageBoxIcon.Information)

        ProgressBar1.Visible = False

        ' Posting balances becomes possible only after a successful export and only with a
        ' database.
        btnKtoBerichtigen.Enabled = (GloDBLocalOrServer <> "")

    End Sub

    ''' <summary>
    ''' Closes the tags opened by WriteExportFile_Head and closes the writer, so nothing may be
    ''' written after this call.
    ''' </summary>
    Private Sub WriteExportFile_Foot(ByVal ExportFile As StreamWriter)
        ExportFile.WriteLine("</PmtInf>")
        ExportFile.WriteLine("</CstmrDrctDbtInitn>")
        ExportFile.WriteLine("</Document>")
        ExportFile.Close()

    End Sub

    ''' <summary>
    ''' Shows the total of column 3 over all rows as currency; unlike btnDatWrite it also adds rows
    ''' with zero or negative amounts.
    ''' </summary>
    Private Sub Count_SeqType()

        ' Liefert die Summe der Sammel-Lastschriften.
        Dim IX As Int16
        Dim SSumme As Decimal

        For IX = 0 To DTable.Rows.Count - 1
            SSumme = SSumme + DTable.Rows(IX).Item(3)
        Next IX
        laRCURSum.Text = Format(SSumme, "C")

    End Sub

    ''' <summary>
    ''' Reduces a string to the SEPA character set: digits, ASCII letters and ' : ? , - space ( + .
    ''' ) / pass unchanged, German umlauts and ß become two letters, some accented letters lose the
    ''' accent, and "&amp;" becomes "+". Empty input returns "".
    ''' </summary>
    Private Function SEPA_Codierung(ByVal S As String, ByVal ShowError As Boolean) As String

        Dim IX As Int16
        Dim Code As String
        Dim C As String
        '
        Code = ""
        If Len(S) > 0 Then
            For IX = 1 To Len(S)
                C = Mid(S, IX, 1)
                ' Cases are tested top to bottom, so a character matched by a range above never
                ' reaches the special cases further down.
                Select Case C
                    Case "0" To "9"
                        Code = Code & C
                    Case "A" To "Z"
                        Code = Code & C
                    Case "a" To "z"
                        Code = Code & C
                    Case "'" 'Apostroph
                        Code = Code & C
                    Case ":" 'Doppelpunkt
                        Code = Code & C
                    Case "?" 'Fragezeichen
                        Code = Code & C
                    Case "," 'Komma
                        Code = Code & C
                    Case "-" 'Minus
                        Code = Code & C
                    Case " " 'Leerzeichen
                        Code = Code & C
                    Case "(" 'Öffnungsklammer
                        Code = Code & C
                    Case "+" 'Pluszeichen
                        Code = Code & C
                    Case "." 'Punkt
                        Code = Code & C
                    Case ")" 'Schließeklammer
                        Code = Code & C
                    Case "/" 'Schrägstrich
                        Code = Code & C
                    ' Example: "Müller & Söhne" becomes "Mueller + Soehne".
                    Case "ä" 'Don't change the order!
                        Code = Code & "ae"
                    Case "ö"
                        Code = Code & "oe"
                    Case "ü"
                        Code = Code & "ue"
                    Case "Ä"
                        Code = Code & "AE"
                    Case "Ö"
                        Code = Code & "OE"
                    Case "Ü"
                        Code = Code & "UE"
                    Case "ß"
                        Code = Code & "ss"
                    Case "é"
                        Code = Code & "e"
                    Case "è"
                        Code = Code & "e"
                    Case "à"
                        Code = Code & "a"
                    Case "ê"
                        Code = Code & "e"
                    Case "â"
                        Code = Code & "a"
                    Case "î"
                        Code = Code & "i"
                    Case "ô"
                        Code = Code & "o"
                    Case "&"
                        Code = Code & "+"
                    Case Else
                        ' With ShowError the user is told and the character is dropped; without it
                        ' the character becomes a space, so the output length can differ between
                        ' the two modes.
                        If ShowError Then
                            MessageBox.Show("Das Zeichen: " & C & vbCrLf & "ist nicht zulässig.", "SEPA-Lastschrift",
                                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            Code = Code & " "
                        End If
                End Select
            Next IX
        End If
        SEPA_Codierung = Code
    End Function

    ''' <summary>
    ''' Column order here is the index order used everywhere; only Betrag is typed Decimal, the
    ''' others hold strings.
    ''' </summary>
    Private Sub NewDataTable()

        ' Clearing first lets the table be rebuilt without duplicate columns.
        DTable.Columns.Clear()
        DTable.Columns.Add(New DataColumn("Name"))
        DTable.Columns.Add(New DataColumn("ID"))
        DTable.Columns.Add(New DataColumn("DtOfSgntr"))
        DTable.Columns.Add(New DataColumn("Betrag", Type.GetType("System.Decimal")))
        DTable.Columns.Add(New DataColumn("Verwendungszweck"))
        DTable.Columns.Add(New DataColumn("BIC"))
        DTable.Columns.Add(New DataColumn("IBAN"))
        ' Length limits for Verwendungszweck, BIC and IBAN; WriteRow cuts the purpose text to
        ' column 4's limit before storing it.
        DTable.Columns(4).MaxLength = 70
        DTable.Columns(5).MaxLength = 11
        DTable.Columns(6).MaxLength = 27

    End Sub

    ''' <summary>
    ''' Binds the grid to DTable and sizes the columns as percentages of the width minus 70 pixels;
    ''' the percentages add up to 95.
    ''' </summary>
    Public Sub NewDataGrid()
        Dim tmpLong As Int16

        dgridSEPA.DataSource = DTable
        dgridSEPA.DefaultCellStyle.ForeColor = SystemColors.WindowText

        ' Example: a grid 1070 pixels wide gives 1000, so Name gets 200 and ID 50 pixels.
        tmpLong = dgridSEPA.Width - 70  'Für die senkrechte Scrollbar

        dgridSEPA.Columns(0).Width = tmpLong * 20 / 100
        dgridSEPA.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgridSEPA.Columns(1).Width = tmpLong * 5 / 100
        dgridSEPA.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgridSEPA.Columns(2).Width = tmpLong * 10 / 100
        dgridSEPA.Columns(3).DefaultCellStyle.Format = "c"
        dgridSEPA.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgridSEPA.Columns(3).Width = tmpLong * 10 / 100
        dgridSEPA.Columns(4).Width = tmpLong * 20 / 100
        dgridSEPA.Columns(5).Width = tmpLong * 10 / 100
        dgridSEPA.Columns(6).Width = tmpLong * 20 / 100
    End Sub

    ''' <summary>
    ''' Derives KTOFeld and BTGFeld from the combo entry. In balance mode the entry is the balance
    ''' field itself and no contribution field is used.
    ''' </summary>
    Private Sub KTOBTGName()
        Dim BTGKonto As String

        BTGKonto = coxKonto.Text
        If checkKTO.Checked Then
            KTOFeld = BTGKonto
            BTGFeld = ""
        Else
            ' Otherwise the entry holds both names joined by "/": removing KEYBTG plus "/" leaves
            ' the balance part, removing "/" plus KEYKTO leaves the contribution part.
            KTOFeld = BTGKonto.Replace(KEYBTG & "/", "")
            BTGFeld = BTGKonto.Replace("/" & KEYKTO, "")
        End If

    End Sub

    ''' <summary>
    ''' Loads the members of GloBZQuery, checks and corrects each record in a first pass, then
    ''' builds one debit row per member through WriteRow in a second pass and shows a statistics
    ''' message.
    ''' </summary>
    Private Sub btnBeitrEinziehen_Click(sender As Object, e As EventArgs) Handles btnBeitrEinziehen.Click
        Dim II, Loeschung, Abbruch As Int16
        Dim TF As String = ""
        Dim TText, TButt As String
        Dim ADORSet As New Recordset
        Dim SEPAEinzD As SEPAEinzugsdaten
        Dim sollig As Boolean = False
        Dim LCode As String
        Dim TypKorr As Int16

        'Erforderliche Eintragungen feststellen!
        If GloKeyF(KF_IBA) < 0 Then TF = KEYFIELDNAMES(KF_IBA)
        ' If both key fields are missing, only the last one checked (mandate date) is named.
        If GloKeyF(KF_DOS) < 0 Then TF = KEYFIELDNAMES(KF_DOS)

        If TF <> "" Then
            MessageBox.Show("Es fehlt das Schlüsselfeld: " & TF, "Lastschrift ist nicht möglich",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' In balance mode the wording only depends on whether the selected account appears in
        ' GloSollIstFields column 2 with a non-empty column 1; element (1, 0) holds the number of
        ' entries.
        If checkKTO.Checked Then
            'Prüfen, ob der Benutzer in der Liste ist, wenn ja,
            'dann den Ist-Stand abziehen
            sollig = False
            If Val(GloSollIstFields(1, 0)) > 0 Then
                For II = 1 To Val(GloSollIstFields(1, 0))
                    sollig = False
                    If GloSollIstFields(2, II) = coxKonto.Text And GloSollIstFields(1, II) <> "" Then
                        sollig = True
                        Exit For
                    End If
                Next II
            End If
            If sollig Then
                'Konto-Stand
                TText = "Sie wollen an Stelle des Beitrags den Kontostand einziehen."
            Else
                'Konto-Stand
                TText = "Sie wollen den vollständigen Kontostand einziehen."
            End If
            TButt = "Kontostand einziehen"
        Else
            'Beitragsteil einziehen
            TText = "Sie wollen "
            ' teWert is the divisor used by WriteRow; example "4" asks to collect one quarter of
            ' the contribution.
            If teWert.Text = "1" Then
                TText = TText & "den vollständigen Beitrag"
            Else
                TText = TText & "1/" & teWert.Text & " des Beitrags"
            End If
            TText = TText & " einziehen."
            TButt = "Beitrag einziehen"
        End If
        TText = TText & vbCrLf & "Ist das gewünscht?"
        Abbruch = 0
        ' Cancel is the default button, so pressing Enter does not start the collection.
        If MessageBox.Show(TText, TButt,
                            MessageBoxButtons.OKCancel, MessageBoxIcon.Question,
                            MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        ' Without the bank code file the run continues, but GetSEPAEinzugsdaten skips the IBAN and
        ' BIC checks.
        If GloKENNZFile = "" Then MessageBox.Show("Datenbank TaltaNoKENNZ.accdb nicht gefunden!" & vbCrLf & vbCrLf &
                                                  "IBAN und BIC können nicht geprüft werden!", "Fehlerhafte Installation",
                                                  MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ' Only the opening of the recordset is guarded; a failure there jumps to MyError1. The
        ' recordset is opened so that fields can be changed and saved.
        On Error GoTo MyError1
        DBOpenADODBRecordSet(False, GloADOConn, ADORSet, GloBZQuery, False)
        On Error GoTo 0
        ' Setting laCount fires laCountteWert_TextChanged; the button is only enabled when the
        ' count is not zero, so MoveFirst below has a record.
        laCount.Text = ADORSet.RecordCount
        DTable.Clear()
        laSuDS.Text = 0

        Call KTOBTGName()
        LCode = OptionGet("Landescode")
        ' First pass: checks every member and corrects the database before any row is built.
        ADORSet.MoveFirst()
        Do
            ' Later checks overwrite earlier ones, so the last failing check decides. Example:
            ' missing IBAN and missing mandate date give 5.
            TypKorr = 0
            SEPAEinzD = GetSEPAEinzugsdaten(ADORSet, BTGFeld, KTOFeld, LCode)
            If SEPAEinzD.IBAN = "" Then TypKorr = 1
            If SEPAEinzD.BIC = "" Then TypKorr = 2
            If SEPAEinzD.MNrZahler = -2 Then TypKorr = 4
            If SEPAEinzD.DOS = "" Then TypKorr = 5

            If TypKorr > 0 Then
                TText = "Beim Mitglied " & ADORSet.Fields(KEYFIELDNAMES(KF_NAC)).Value & ", " & ADORSet.Fields(KEYFIELDNAMES(KF_VOR)).Value & vbCrLf
                If TypKorr = 1 Then TText = TText & "ist die IBAN falsch oder fehlt."
                If TypKorr = 2 Then TText = TText & "ist die BIC falsch oder fehlt."
                If TypKorr = 4 Then TText = TText & "wurde der Zahler nicht gefunden."
                If TypKorr = 5 Then TText = TText & "wurde das Datum des Mandats nicht gefunden."
                ' A missing mandate date is replaced by today minus 5 days and stored in the
                ' record; ADO saves this pending edit when the recordset moves to the next record.
                If TypKorr = 5 Then
                    SEPAEinzD.DOS = CStr(DateValue(DateAdd(DateInterval.Day, -5, Date.Now)))
                    TText = TText & vbCrLf & vbCrLf & "Als DtOfSgntr wird " & SEPAEinzD.DOS & " eingetragen"
                    MessageBox.Show(TText, "Korrektur des Mitgliederdatensatzes",
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ADORSet.Fields(GloKeyF(KF_DOS)).Value = SEPAEinzD.DOS
                Else    ' IBAN fehlt oder BIC falsch!
                    TText = TText & vbCrLf & vbCrLf & "Als Zahlungsart wird 'X' eingetragen"
                    If MessageBox.Show(TText, "Fehler im Mitgliederdatensatz",
                                     MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation
                                   ) = Windows.Forms.DialogResult.OK Then
                        ' Payment type "X" marks the member; the count of such members is shown
                        ' below.
                        ADORSet.Fields(GloKeyF(KF_ZAH)).Value = "X"
                        Loeschung = Loeschung + 1
                    Else
                        Abbruch = -1
                    End If
                    ADORSet.Update()
                End If
            End If

            ' Abbruch is -1 (True) only after Cancel on a faulty record, which stops the first
            ' pass.
            If Abbruch Then Exit Do

            ADORSet.MoveNext()
            If ADORSet.EOF Then Exit Do
        Loop

        ' After corrections the user may still cancel the whole run.
        If Loeschung > 0 Then
            TText = Format(ADORSet.RecordCount, "###0") & " Mitglieder waren ausgewählt." & vbCrLf & vbCrLf
            TText = TText & "Davon wurden entfernt: " & Loeschung
            If MessageBox.Show(TText, "Beitragseinzug",
              MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then
                Abbruch = -1
            End If
        End If
        If Abbruch Then
            ADORSet.Close()
            Exit Sub
        End If
        If Loeschung > 0 Then
            ' Re-runs the query so the second pass and the counts see the changed records.
            ADORSet.Requery()
            laCount.Text = ADORSet.RecordCount
        End If
        If ADORSet.RecordCount = 0 Then ADORSet.Close() : Exit Sub
        ADORSet.MoveFirst()

        ' Counters are reset here because WriteRow only increases them.
        StatiBtg = 0
        StatiKto = 0
        StatiPlus = 0
        StatiZahler = 0
        StatiRCUR = 0

        Do
            ' Second pass: WriteRow calls GetSEPAEinzugsdaten again for every record and adds a
            ' row or counts a skip.
            Call WriteRow(ADORSet, KTOFeld, BTGFeld)
            ADORSet.MoveNext()
            If ADORSet.EOF Then
                Exit Do
            End If
        Loop

        btnAdd.Enabled = True
        btnDatWrite.Enabled = True
        coxKonto.Enabled = False
        groupAnzeige.Enabled = True
        groupVerarbeiten.Enabled = True
        ' Sorting by Name, ID and mandate date puts rows of the same payer next to each other in
        ' the grid.
        DView = New DataView(DTable)
        DView.Sort = "Name, ID, DtOfSgntr"
        dgridSEPA.DataSource = DView

        TText = Format(ADORSet.RecordCount, "###0") & " Mitglieder waren ausgewählt." & vbCrLf & vbCrLf
        If StatiKto > 0 Or StatiBtg > 0 Then
            TText = TText & "Davon sind unberücksichtigt:" & vbCrLf
        End If
        If StatiKto > 0 Then
            TText = TText & CStr(StatiKto) & " weil KTO-Stand > 0" & vbCrLf
        End If
        If StatiBtg > 0 Then
            TText = TText & CStr(StatiBtg) & " weil BTG-Stand = 0" & vbCrLf & vbCrLf
        End If
        If StatiPlus > 0 Then
            TText = TText & CStr(StatiPlus) & " mal wurde der Betrag auf den KTO-Stand reduziert."
        End If
        If StatiZahler > 0 Then
            ' Builds singular or plural German: 1 gives "1 Mitglied zahlt", 2 gives "2 Mitglieder
            ' zahlen".
            TText = TText & vbCrLf & vbCrLf & CStr(StatiZahler) & " Mitglied"
            If StatiZahler > 1 Then TText = TText & "er"
            TText = TText & " zahl"
            If StatiZahler = 1 Then
                TText = TText & "t"
            Else
                TText = TText & "en"
            End If
            TText = TText & " nicht selber."
        End If

        Call Count_SeqType()

        MessageBox.Show(TText, "Beitragseinzugsstatistik",
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
        ADORSet.Close()

        ' btnDatWrite enables posting again once this collection has been written to a file.
        btnKtoBerichtigen.Enabled = False
        ' Rows now come from the database, so the next file read does not offer a merge.
        FileWasRead = False
        Exit Sub
MyError1:
        MessageBox.Show("Mitgliederauswahl fehlgeschlagen.", "Beitragseinzug",
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
        If ADORSet.State = ObjectStateEnum.adStateOpen Then ADORSet.Close()
    End Sub

    ''' <summary>
    ''' Collects name, amounts and bank data for the current member record. When a different payer
    ''' is set, IBAN, BIC and mandate date come from the payer's record. IBANs are checked when the
    ''' bank code file exists, and German BICs are compared with the bank code inside the IBAN.
    ''' </summary>
    Private Function GetSEPAEinzugsdaten(ByVal adoRSet As Recordset, ByVal SOLLF As String, ByVal ISTF As String,
                                         ByVal GloLCode As String) As SEPAEinzugsdaten
        Dim adoRSetc As New Recordset
        Dim Siban, Meldung As String

        ' Defaults tell the caller what was missing: empty IBAN, BIC or date, and MNrZahler -1 for
        ' "no other payer".
        GetSEPAEinzugsdaten = New SEPAEinzugsdaten
        Meldung = ""
        With GetSEPAEinzugsdaten
            .IBAN = ""
            .BIC = ""
            .BTG = 0
            .KTO = 0
            .DOS = ""
            .MNrZahler = -1

            .MitglNr = adoRSet.Fields(0).Value
            .NNMitgl = adoRSet.Fields(GloKeyF(KF_NAC)).Value
            ' Concatenating onto "" turns a DBNull first name into an empty string instead of
            ' failing.
            .VNMitgl = "" & adoRSet.Fields(GloKeyF(KF_VOR)).Value
            ' SOLLF is empty in balance mode, so BTG stays 0; null fields also count as 0.
            If SOLLF <> "" Then
                If Not IsDBNull(adoRSet.Fields(SOLLF).Value) Then .BTG = .BTG + adoRSet.Fields(SOLLF).Value

            End If
            If Not IsDBNull(adoRSet.Fields(ISTF).Value) Then .KTO = .KTO + adoRSet.Fields(ISTF).Value

            .Kontoinhaber = ""
            .VerwZweck = ""
            ' A payer number is read only when that key field exists and is not null; it
            ' overwrites the default -1.
            If GloKeyF(KF_ZHL) > 0 Then If Not IsDBNull(adoRSet.Fields(GloKeyF(KF_ZHL)).Value) Then .MNrZahler = adoRSet.Fields(GloKeyF(KF_ZHL)).Value 'Abweichender Zahler
            If GloKeyF(KF_INH) > 0 Then .Kontoinhaber = .Kontoinhaber & adoRSet.Fields(GloKeyF(KF_INH)).Value 'Kontoinhaber
            If GloKeyF(KF_VER) > 0 Then .VerwZweck = .VerwZweck & adoRSet.Fields(GloKeyF(KF_VER)).Value
            ' Zero or negative payer number means the member pays: bank data from the member's own
            ' record.
            If .MNrZahler <= 0 Then
                .IBAN = .IBAN & adoRSet.Fields(GloKeyF(KF_IBA)).Value
                .BIC = .BIC & adoRSet.Fields(GloKeyF(KF_BIC)).Value
                .DOS = .DOS & adoRSet.Fields(GloKeyF(KF_DOS)).Value
            Else
                ' Looks up the payer by member number; anything other than exactly one record sets
                ' -2, which the caller reports as "payer not found".
                Call DBOpenADODBRecordSet(True, GloADOConn, adoRSetc, "SELECT * FROM Mitglieder WHERE MNr=" & .MNrZahler, False)
                If adoRSetc.RecordCount = 1 Then
                    .NNZahler = adoRSetc.Fields(GloKeyF(KF_NAC)).Value
                    .VNZahler = "" & adoRSetc.Fields(GloKeyF(KF_VOR)).Value
                    .IBAN = .IBAN & adoRSetc.Fields(GloKeyF(KF_IBA)).Value
                    .BIC = .BIC & adoRSetc.Fields(GloKeyF(KF_BIC)).Value
                    .DOS = .DOS & adoRSetc.Fields(GloKeyF(KF_DOS)).Value
                Else    ' MNr existiert nicht
                    .MNrZahler = -2
                End If
                adoRSetc.Close()
            End If
            ' DateValue turns the stored date into a date-only value, dropping any time part.
            If .DOS <> "" Then .DOS = DateValue(.DOS)

            If GloKeyF(KF_LCD) > 0 Then
                If Not IsDBNull(adoRSet.Fields(GloKeyF(KF_LCD)).Value) Then ' Verwendungs- oder Buchungstext
                    Dim Buchungstext As String = CStr(adoRSet.Fields(GloKeyF(KF_LCD)).Value)
                End If
            End If

            Siban = UCase(.IBAN)

            ' An invalid IBAN is blanked, which the caller reports as a wrong or missing IBAN.
            If GloKENNZFile <> "" Then
                If Not IBAN_Check(.IBAN) Then
                    .IBAN = ""
                Else
                    .IBAN = Siban.Replace(" ", "")
                    ' Only German IBANs get a BIC derived from their bank code; other countries
                    ' keep the stored BIC.
                    If Microsoft.VisualBasic.Left(.IBAN, 2) = "DE" Then
                        Dim SBIC As String = BerechneBIC(.IBAN, False, "DE")

                        ' The comparison is exact, so a stored BIC differing only in case or
                        ' spaces also triggers the question.
                        If SBIC = "" Or SBIC <> .BIC Then
                            Meldung = "Bei Mitglied " & .MitglNr & ", " & .VNMitgl & " " & .NNMitgl & vbCrLf &
                                IBAN_TextFormat(.IBAN) & vbCrLf
                            If .BIC = "" Then
                                Meldung = Meldung & "fehlt die BIC"
                            Else
                                Meldung = Meldung & "ist eingetragen: " & .BIC
                            End If
                            ' Shows the bank code, positions 5 to 12 of the IBAN, in groups of 3,
                            ' 3 and 2. Example: "DE00123456780000000000" shows "123 456 78".
                            Meldung = Meldung & vbCrLf & vbCrLf &
                                      "Aus der BLZ der IBAN: " & Mid(.IBAN, 5, 3) & " " & Mid(.IBAN, 8, 3) &
                                       " " & Mid(.IBAN, 11, 2) & vbCrLf
                            If SBIC = "" Then
                                Meldung = Meldung & "lässt sich keine BIC ableiten."
                                MessageBox.Show(Meldung, "Prüfung der BIC zur IBAN", MessageBoxButtons.OK,
                                                MessageBoxIcon.Warning)
                            Else
                                'Info-Text bei Differenz von BIC zur BLZ aus IBAN erstellen
                                Meldung = Meldung & "ergibt sich: " & SBIC & vbCrLf & vbCrLf &
                                        "Soll die BIC geändert werden?"
                                If MessageBox.Show(Meldung, "Prüfung der BIC zur IBAN",
                                                   MessageBoxButtons.YesNo,
                                                   MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                    .BIC = SBIC
                                    ' The corrected BIC is written to the record at once.
                                    adoRSet.Fields(GloKeyF(KF_BIC)).Value = SBIC
                                    adoRSet.Update()
                                Else
                                    ' Refusing the derived BIC blanks it, so the caller then
                                    ' reports a wrong or missing BIC.
                                    .BIC = ""
                                End If
                            End If
                        End If
                    End If
                End If
            End If

        End With

    End Function

    ''' <summary>
    ''' Turns one member record into one DTable row, or counts why it is skipped. The amount is the
    ''' contribution or the balance divided by teWert and capped at the absolute balance.
    ''' </summary>
    Private Sub WriteRow(ByVal adoRSet As Recordset, ByVal KTOFeld As String, ByVal BTGFeld As String)
        Dim DiffKtoK As Decimal

        Dim SEPAEinzD As SEPAEinzugsdaten
        Dim NName As String
        Dim Betrag As Decimal
        Dim Zweck As String

        SEPAEinzD = GetSEPAEinzugsdaten(adoRSet, BTGFeld, KTOFeld, "")
        Betrag = SEPAEinzD.BTG
        DiffKtoK = SEPAEinzD.KTO

        ' Members with a positive balance are never collected and are counted in StatiKto.
        If DiffKtoK > 0 Then
            StatiKto = StatiKto + 1
            Exit Sub
        End If
        ' Outside balance mode a member with contribution 0 is skipped and counted in StatiBtg.
        If Not checkKTO.Checked And Betrag = 0 Then
            StatiBtg = StatiBtg + 1
            Exit Sub
        End If

        Dim InR As DataRow
        InR = DTable.NewRow
        Zweck = ""
        ' Default debtor name is the member; a different payer or a separate account holder
        ' replaces it below.
        NName = SEPAEinzD.NNMitgl & ", " & SEPAEinzD.VNMitgl
        ' The purpose then starts with "für MNr" and the member number; after SEPA_Codierung this
        ' reads "fuer MNr", the text btnKtoBerichtigen looks for.
        If SEPAEinzD.MNrZahler > 0 Or SEPAEinzD.Kontoinhaber <> "" Then
            Zweck = "für MNr " & SEPAEinzD.MitglNr & " " & SEPAEinzD.NNMitgl & ", " & SEPAEinzD.VNMitgl
            If SEPAEinzD.MNrZahler > 0 Then
                NName = SEPAEinzD.NNZahler & ", " & SEPAEinzD.VNZahler
                StatiZahler = StatiZahler + 1
            Else
                NName = SEPAEinzD.Kontoinhaber
            End If
        End If
        InR.Item(0) = SEPA_Codierung(NName, False)
        ' With a different payer the payer's number replaces the member's number here;
        ' btnKtoBerichtigen recovers the member number from the purpose text.
        InR.Item(1) = SEPAEinzD.MitglNr

        'Bei abweichendem Zahler ist die Mitgliedsnummer des Zahlers maßgebend!!!
        If SEPAEinzD.MNrZahler > 0 Then InR.Item(1) = SEPAEinzD.MNrZahler

        InR.Item(2) = SEPAEinzD.DOS
        StatiRCUR = StatiRCUR + 1

        Dim Zahl As Decimal
        ' teWert is never 0 here because btnBeitrEinziehen is only enabled when Val(teWert) is not
        ' 0.
        If Not checkKTO.Checked Then
            Zahl = Betrag / Val(teWert.Text)
        Else
            Zahl = Math.Abs(DiffKtoK / Val(teWert.Text))
        End If
        ' Cap at the absolute balance. Example: contribution 120, teWert 2 gives 60; with balance
        ' -40 the amount becomes 40 and StatiPlus rises. With balance 0 the amount becomes 0, a
        ' row btnDatWrite leaves out.
        If Zahl > Math.Abs(DiffKtoK) Then
            Zahl = Math.Abs(DiffKtoK)
            StatiPlus = StatiPlus + 1
        End If
        InR.Item(3) = Format(Zahl, "##,###,##0.00")
        ' "//" separates the generated payer note from the member's own purpose text.
        If Zweck <> "" And SEPAEinzD.VerwZweck <> "" Then Zweck = Zweck & "//"
        Zweck = Zweck & SEPAEinzD.VerwZweck
        Zweck = SEPA_Codierung(Zweck, False)
        ' Cut to column 4's MaxLength from NewDataTable so the value fits the column.
        InR.Item(4) = Microsoft.VisualBasic.Left(Zweck, DTable.Columns(4).MaxLength)
        InR.Item(5) = SEPAEinzD.BIC
        InR.Item(6) = SEPAEinzD.IBAN
        DTable.Rows.Add(InR)
        laSuDS.Text = Val(laSuDS.Text) + 1

    End Sub

    ''' <summary>
    ''' Posts each DTable row's amount to the balance field of its member inside one database
    ''' transaction. One Einzugsparameter record is created per due date and one Einzugsdaten record
    ''' per row, linked by the new record's key.
    ''' </summary>
    Private Sub btnKtoBerichtigen_Click(sender As Object, e As EventArgs) Handles btnKtoBerichtigen.Click
        Dim TButt As String = "Konten berichtigen"
        Const ButtName = "Kontostand berichtigen"

        Dim Lastschrift, Brutto As Decimal
        Dim MNr As Int32
        Dim ProgVal, SverweisArt As String
        Dim DLBuchTag As Long
        Dim adoRSet As New Recordset
        Dim adoRSetc As New Recordset
        Dim adoRSetZahlungsvorgang As New Recordset
        Dim adoRSetMG As New Recordset
        Dim II As Int16
        Dim LoopEnde As Int16

        'Nachfrageschleife
        If MessageBox.Show("Ist Konto '" & coxKonto.Text & "' richtig?", TButt,
                            MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If
        Call KTOBTGName()
        ' Drops the last four characters of the balance field name, the length of " IST", before
        ' building the query.
        SverweisArt = GetQuerySEPA(2, teArt.Text, Microsoft.VisualBasic.Left(KTOFeld, Len(KTOFeld) - Len(" IST")), "Mitglieder")
        ' Keeps the query up to and including "WHERE" plus the following character, so "MNr=" and
        ' a number can be appended for each row.
        II = InStr(SverweisArt, "WHERE")
        SverweisArt = Microsoft.VisualBasic.Left(SverweisArt, II + 5)

        LoopEnde = DTable.Rows.Count - 1

        'Gibt es Abbuchungen mit diesem Datum schon?
        Call DBOpenADODBRecordSet(True, GloADOConn, adoRSet,
                                  "SELECT * FROM Einzugsparameter WHERE Datum=" & If(GloServerSelected, "'" & DBDateToDBaseNorm(dtpDatFällig.Text, True) & "'", DBDateToDBaseNorm(dtpDatFällig.Text, False)), False) ' the server's date form on a server
        If adoRSet.RecordCount > 0 Then
            If MessageBox.Show("Mit dem Datum " & dtpDatFällig.Text & " wurden bereits Konten berichtigt." & vbCrLf & vbCrLf &
                                TButt & "?", TButt, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                adoRSet.Close()
                Exit Sub
            End If
        End If
        adoRSet.Close()

        ' Adds the header record for this posting with due date, account and up to the field's
        ' size of the purpose text.
        Call DBOpenADODBRecordSet(False, GloADOConn, adoRSet, "SELECT * FROM Einzugsparameter", False)
        adoRSet.AddNew()
        adoRSet.Fields(1).Value = dtpDatFällig.Text
        adoRSet.Fields(2).Value = coxKonto.Text
        If teZwck.Text <> "" Then adoRSet.Fields(3).Value = Microsoft.VisualBasic.Left(teZwck.Text, adoRSet.Fields(3).DefinedSize)

        adoRSet.Update()
        ' Resync reads the stored values back, so field 0 holds the key generated by the database.
        adoRSet.Resync(ADODB.AffectEnum.adAffectAll, ADODB.ResyncEnum.adResyncAllValues)

        DLBuchTag = adoRSet.Fields(0).Value
        adoRSet.Close()

        'Daten holen
        Call DBOpenADODBRecordSet(False, GloADOConn, adoRSetZahlungsvorgang, "SELECT * FROM Einzugsdaten", False)
        ' Row purpose texts are cut to this field size before storing.
        Dim MaxDLLeng As Int16 = adoRSetZahlungsvorgang.Fields(2).DefinedSize

        Call DBOpenADODBRecordSet(True, GloADOConn, adoRSetMG, "SELECT * FROM Mitglieder", False)

        ProgressBar1.Visible = True
        ' All balance changes and Einzugsdaten rows belong to one transaction that is committed
        ' only after the last row.
        GloADOConn.BeginTrans()
        For II = 0 To LoopEnde
            Dim InRow As DataRow
            InRow = DTable.Rows(II)
            ProgVal = SverweisArt & "MNr="
            ' Defaults to the row's ID, which is the payer's number when a different payer was
            ' set.
            MNr = InRow.Item(1)
            ' Rows built for a different payer carry "fuer MNr" and the member number in their
            ' purpose; InValue is applied from the 8th character on, so the member's own balance
            ' is changed.
            If InStr(InRow.Item(4), "fuer MNr") > 0 Then MNr = InValue(Mid(InRow.Item(4), 8))
            ProgVal = ProgVal & CStr(MNr)

            Call DBOpenADODBRecordSet(False, GloADOConn, adoRSetc, ProgVal, False)
            ' An empty result means the member no longer exists; Cancel rolls back every change
            ' made so far and ends the loop.
            If adoRSetc.BOF Then ' MNr existiert nicht mehr
                ProgVal = InRow.Item(0) & "  MNr:" & InRow.Item(1) & vbCrLf & _
                          "IBAN:" & InRow.Item(6)

                If MessageBox.Show(ProgVal & vbCrLf & vbCrLf &
                                   "wurde nicht in der Datenbank gefunden.",
                                       ButtName,
                               MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
                    GloADOConn.RollbackTrans()
                    adoRSetc.Close()
                    Exit For
                End If
            Else
                Lastschrift = InRow.Item(3)
                'Kontostand Brutto abholen
                'Konto-Stand
                If adoRSetc.Fields(KTOFeld).Value Is DBNull.Value Then
                    Brutto = 0
                Else
                    Brutto = adoRSetc.Fields(KTOFeld).Value
                End If
                ' Adds the collected amount to the stored balance; null counts as 0. Example:
                ' balance -60 and debit 60 give 0.
                adoRSetc.Fields(KTOFeld).Value = Brutto + Lastschrift
                adoRSetc.Update()

                ' Logs the posting with the header key, the member number, the purpose text and
                ' the amount.
                adoRSetZahlungsvorgang.AddNew()
                adoRSetZahlungsvorgang.Fields(0).Value = DLBuchTag
                adoRSetZahlungsvorgang.Fields(1).Value = adoRSetc.Fields(0)
                If InRow.Item(4) <> "" Then
                    adoRSetZahlungsvorgang.Fields(2).Value = Microsoft.VisualBasic.Left(InRow.Item(4), MaxDLLeng)
                End If
                adoRSetZahlungsvorgang.Fields(3).Value = Lastschrift
                adoRSetZahlungsvorgang.Update()
            End If
            adoRSetc.Close()
            ' Reaching the last row commits all changes and clears the table so the same rows
            ' cannot be posted twice.
            If LoopEnde = II Then
                GloADOConn.CommitTrans()
                GloMiQuery = ""
                btnKtoBerichtigen.Enabled = False

                DTable.Clear()
            End If
            InRow = Nothing
            ' Guards against division by zero when only one row exists.
            If LoopEnde > 0 Then
                ProgressBar1.Value = (II / LoopEnde) * 100
            End If
            Application.DoEvents()
        Next II
        adoRSetZahlungsvorgang.Close()
        adoRSetMG.Close()
        ProgressBar1.Visible = False
        If Not myfrmDB_DataGrid Is Nothing Then
            myfrmDB_DataGrid.Close()
        End If
        laCount.Text = "0"
    End Sub

    ''' <summary>
    ''' Rebuilds GloBZQuery for the selected account and mode, and shows the number of selected
    ''' members in laCount and of all members in laAll. Runs whenever the account, the mode or teArt
    ''' changes.
    ''' </summary>
    Private Sub OpenRSet()
        Dim RSet As New Recordset
        Dim MitglQuery As String

        MitglQuery = GetMGSelectedQuery(1, False, "Mitglieder")
        If coxKonto.SelectedIndex >= 0 Then
            ' AndAlso stops at the first missing key field, so at most one message appears.
            If EinzugKeyField(19) AndAlso EinzugKeyField(20) AndAlso
               EinzugKeyField(7) AndAlso EinzugKeyField(24) Then
                If checkKTO.Checked Then
                    ' Query kind 4 is used in balance mode, kind 2 for contribution collection,
                    ' the same kind btnKtoBerichtigen uses.
                    GloBZQuery = GetQuerySEPA(4, teArt.Text, coxKonto.Text, "Mitglieder")
                Else
                    GloBZQuery = GetQuerySEPA(2, teArt.Text, coxKonto.Text, "Mitglieder")
                End If
                ' The divisor is stored per account name as an option; an empty value falls back
                ' to 1.
                teWert.Text = OptionGet(coxKonto.Text)
                If teWert.Text = "" Then teWert.Text = 1
                Call DBOpenADODBRecordSet(True, GloADOConn, RSet, GloBZQuery, False)
                laCount.Text = RSet.RecordCount
                RSet.Close()
                Call DBOpenADODBRecordSet(True, GloADOConn, RSet, MitglQuery, False)
                laAll.Text = RSet.RecordCount
                RSet.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A negative GloKeyF entry means the key field is missing; the field is named to the user and
    ''' False returned.
    ''' </summary>
    Private Function EinzugKeyField(ByVal FN As Int16) As Boolean
        Dim TText As String = "Es fehlt das Datenfeld: "
        If GloKeyF(FN) < 0 Then
            TText = TText & KEYFIELDNAMES(FN)
            MessageBox.Show(TText, "Beitragseinzug nicht möglich",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Empties the table and resets the merge state, so the next file read replaces rather than
    ''' merges.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        DTable.Clear()
        AnzahlDS()
        FileWasRead = False
        btnMerge.Enabled = False
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        ' Adds a row with only a Name placeholder; the other cells stay empty until edited in the
        ' grid.
        DTable.Rows.Add(New Object() {"AAAA"})
        AnzahlDS()
    End Sub

    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles btnRemove.Click
        If dgridSEPA.SelectedRows.Count > 0 Then
            ' The row count is refreshed only when DataGridView_SelRowsDelete returns True.
            If DataGridView_SelRowsDelete(dgridSEPA, False, "") Then
                AnzahlDS()
            End If
        End If
    End Sub

    ''' <summary>
    ''' For each selected grid row, adds its amount to the row above and sets its own to 0, then
    ''' joins the two purpose texts with "+", cut to 69 characters. btnDatWrite later skips the
    ''' zeroed row.
    ''' </summary>
    Private Sub btnMerge_Click(sender As Object, e As EventArgs) Handles btnMerge.Click
        Dim IX, II As Int16
        Dim TText As String

        II = dgridSEPA.SelectedRows.Count
        If II = 0 Then Exit Sub
        For IX = 0 To II - 1
            Dim MRow As Int16
            MRow = dgridSEPA.SelectedRows(IX).Index
            ' The first grid row has no row above and is skipped.
            If MRow = 0 Then Continue For
            ' Example: above 30, selected 20 give 50 and 0; purposes "A" and "B" give "A+B".
            dgridSEPA(3, MRow - 1).Value = dgridSEPA(3, MRow - 1).Value + _
                dgridSEPA(3, MRow).Value
            dgridSEPA(3, MRow).Value = 0
            TText = dgridSEPA(4, MRow - 1).Value
            If TText <> "" Then TText = TText & "+"
            TText = TText & dgridSEPA(4, MRow).Value
            dgridSEPA(4, MRow - 1).Value = Microsoft.VisualBasic.Left(TText, 69)
        Next IX
        AnzahlDS()
    End Sub

    ''' <summary>
    ''' Counts grid rows, so it reflects the bound view rather than DTable directly.
    ''' </summary>
    Private Sub AnzahlDS()
        laSuDS.Text = dgridSEPA.Rows.Count
    End Sub

    ''' <summary>
    ''' Switches the combo between balance accounts (kind 4) and contribution accounts (kind 3); the
    ''' divisor is editable only in contribution mode and is reset to 1 there.
    ''' </summary>
    Private Sub checkKTO_CheckedChanged(sender As Object, e As EventArgs) Handles checkKTO.CheckedChanged

        If checkKTO.Checked Then
            Call SollIstFillCombo(coxKonto, 4, "Mitglieder")
            teWert.Enabled = False
        Else
            Call SollIstFillCombo(coxKonto, 3, "Mitglieder")
            teWert.Enabled = True
            teWert.Text = "1"
        End If
        Call OpenRSet()
    End Sub

    Private Sub coxKonto_SelectedValueChanged(sender As Object, e As EventArgs) Handles coxKonto.SelectedValueChanged
        'Prüfen, ob sowohl IST und BTG vorhanden sind!
        Call OpenRSet()
    End Sub

    Private Sub laCountteWert_TextChanged(sender As Object, e As EventArgs) Handles laCount.TextChanged, teWert.TextChanged
        ' Collecting needs at least one selected member and a non-zero divisor; this also keeps
        ' WriteRow from dividing by zero.
        btnBeitrEinziehen.Enabled = Val(laCount.Text) <> 0 And Val(teWert.Text) <> 0
    End Sub

    Private Sub teArt_TextChanged(sender As Object, e As EventArgs) Handles teArt.TextChanged
        Call OpenRSet()
    End Sub

    Private Sub FormatFehler(ByVal EName As String)
        MessageBox.Show("Das Element " & EName & " ist fehlerhaft", "Formatfehler gefunden!",
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Sub btnKtoBerichtigen_GotFocus(sender As Object, e As EventArgs) Handles btnKtoBerichtigen.GotFocus
        ' The posting button follows the database's read-only flag whenever it gains focus.
        btnKtoBerichtigen.Enabled = Not GloDBFileRO 'GloDBFileRO ist False wenn die Datei nicht schreibgeschützt ist
    End Sub

    Private Sub btnKtoBerichtigen_MouseHover(sender As Object, e As EventArgs) Handles btnKtoBerichtigen.MouseHover
        btnKtoBerichtigen.Enabled = Not GloDBFileRO
    End Sub

    Private Sub teZwck_TextChanged(sender As Object, e As EventArgs) Handles teZwck.TextChanged
        ' With ShowError True the user is told about each invalid character and it is removed;
        ' assigning the cleaned text raises this event once more with text that needs no change.
        teZwck.Text = SEPA_Codierung(teZwck.Text, True)
    End Sub

    Private Sub teVerN_TextChanged(sender As Object, e As EventArgs) Handles teVerN.TextChanged
        teVerN.Text = SEPA_Codierung(teVerN.Text, True)
    End Sub

    Private Sub teIBAN_Leave(sender As Object, e As EventArgs) Handles teIBAN.Leave
        ' Spaces added by formatting are removed again in btnDatWrite before the IBAN is written.
        teIBAN.Text = IBAN_TextFormat(teIBAN.Text)
        Call IBAN_Check(teIBAN.Text)
    End Sub

    Private Sub teBIC_Leave(sender As Object, e As EventArgs) Handles teBIC.Leave
        ' The BIC is written to the file exactly as shown here.
        teBIC.Text = Trim(UCase(teBIC.Text))
    End Sub

    ''' <summary>
    ''' Both checks run, so up to two messages can appear; True blocks the export.
    ''' </summary>
    Private Function ParaError() As Boolean
        ParaError = False
        If Val(teWert.Text) <= 0 Then
            MessageBox.Show("Bitte Feld " & laWert.Text & " ausfüllen!", "Parametereingabe",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ParaError = True
        End If
        ' All four creditor fields are needed because each appears in the file header.
        If teVerN.Text = "" Or teGläubID.Text = "" Or teBIC.Text = "" Or teIBAN.Text = "" Then
            MessageBox.Show("Bitte Vereinsnamen, Gläubiger-ID, IBAN und BIC angeben!", "Parametereingabe",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ParaError = True
        End If
    End Function

End Class
