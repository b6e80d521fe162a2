' Imports a text file into the Mitglieder or Kassenbuch table through ADO, as a four-step tab
' wizard. On load the form reads the first line, guesses the character encoding and the field
' separator, and opens the saved import parameters and the target table. The tabs then list the
' raw lines, split them into fields, let the user link source fields to target columns by clicking
' (kept in FieldLinks and drawn as lines between two grids), and finally run the import.
' StreamRecord is the one reader for all steps through its OPEN, NEXT and CLOSE modes, and the
' shared Record, RecField and RecFiZl carry the current line from FieldsGen into the grids and
' into ImportTextRecords. ListSynthese writes the settings as text for the Importparameter table,
' and ListAnalyse reads that text back in the same order.
Imports ADODB

Public Class frmDatei_TextImport

    ''' <summary>
    ''' Must be set before the form loads, because Load and every StreamRecord("OPEN") open the file
    ''' by this path.
    ''' </summary>
    Public WriteOnly Property ImportFile As String
        Set(ByVal value As String)
            myFileName = value
        End Set
    End Property
    ''' <summary>
    ''' Only the values "Mitglieder" and "Kassenbuch" choose a query in Load and special handling in
    ''' ImportTextRecords; any other value leaves the target query text empty.
    ''' </summary>
    Public WriteOnly Property ImportTable() As String
        Set(ByVal value As String)
            myTableName = value
        End Set
    End Property
    Dim myFileName As String
    Dim myTableName As String
    ''' <summary>
    ''' The arrays below are declared up to this bound and used from index 1, so one record holds at
    ''' most 120 fields.
    ''' </summary>
    Const MAXFLDIMPORT As Short = 120                               'max Feldzahl pro Datensatz 

    Dim Record As String                    'Inhalt des momentanen Datensatzes
    ''' <summary>
    ''' Filled from index 1 by FieldsGen; entries above RecFiZl are empty strings.
    ''' </summary>
    Dim RecField(MAXFLDIMPORT) As String    'Feldinhalte des momentanen Datensatzes
    Dim RecFiZl As Integer                  'Feldzahl des momentanen Datensatzes
    Dim LastByte As Long                    'letztes Byte bei Datenfeld aus Binärdatei
    ''' <summary>
    ''' First line of the file in the encoding chosen at the time ShowBinary ran; used for encoding
    ''' and separator detection and to map mouse clicks to characters.
    ''' </summary>
    Dim BinaryRecord As String              'kompletter Satz bei Einlesen als Binärdatei
    Dim TextReader As IO.StreamReader       'Reader bei Einlesen als Textdatei
    ''' <summary>
    ''' Zero means fixed field widths given by FieldStart; any other value is the character code
    ''' that FieldsGen splits on.
    ''' </summary>
    Dim FldSep As Short                     'ASCII-Code des Feld-Begrenzungszeichens
    ''' <summary>
    ''' 1-based character positions where fields begin, in ascending order and ended by the first
    ''' zero entry; Load sets entry 1 to 1 so the first field starts at column 1.
    ''' </summary>
    Dim FieldStart(MAXFLDIMPORT) As Short   'Speicherung der Feldbegrenzungsstellen
    ''' <summary>
    ''' Set by the stop button and by import errors and tested at the top of each ImportTextRecords
    ''' loop; StreamRecord("OPEN") resets it.
    ''' </summary>
    Dim StoppGetRecords As Boolean          ' Loop wird beendet
    ''' <summary>
    ''' While true, tabSteps_Click forces the import tab back; btnTest_Click and btnStart_Click
    ''' clear it in a Finally block.
    ''' </summary>
    Dim ImportLaeuft As Boolean             ' Import läuft gerade
    Dim DrawLine As Boolean                 'zeichne Linie 
    ''' <summary>
    ''' Index is the source field number from 1, value is the target column number from 1 (its row
    ''' in dgridRight plus one), and 0 means unlinked; index 0 is never read.
    ''' </summary>
    Dim FieldLinks() As Integer             'verknüpfte Felder von links nach rechts, index=links, inhalt=rechts

    Dim ToolT As ToolTip

    '-------------------------------------------------------------------------------

    Dim dgridLeftClickedRow As Short = -1  'Grid links, markierte Zeile (0-basierend)
    ''' <summary>
    ''' One connection carries both recordsets; it is opened in Load and closed in the Closed
    ''' handler.
    ''' </summary>
    Dim adoImportConn As Connection = New ConnectionClass
    ''' <summary>
    ''' Rows of the Importparameter table: field 0 is the name shown in comboListen, field 1 is the
    ''' text built by ListSynthese.
    ''' </summary>
    Dim adoImportRecSet As Recordset = New RecordsetClass
    ''' <summary>
    ''' The target table; its field order gives the rows of dgridRight and therefore the numbers
    ''' stored in FieldLinks, and ImportTextRecords adds rows through it.
    ''' </summary>
    Dim adoZielRecSet As Recordset = New RecordsetClass

    ''' <summary>
    ''' Sets up the date formats, reads the first line, guesses encoding and separator, opens both
    ''' recordsets and lists the raw lines; the detection must run before RecordsToSource so the
    ''' listing uses the guessed settings.
    ''' </summary>
    Private Sub frmDatei_TextImport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '----------------------------------------------------------------------------------------------------

        Dim i, k, Z, ZZ, FieldCount As Short
        Dim DOSChar As Boolean
        Dim SQLString As String = ""


        SetHelpTopic(Me, "Datei Import im Textformat")

        Me.Text = "Importierte Datei: " & myFileName

        ' The index of each entry, not its text, is what ImportTextRecords switches on and what
        ' ListSynthese saves, so the order of these items must stay as it is.
        coboxDatForm.Items.Add("entfällt")
        coboxDatForm.Items.Add("JJJJMMTT")
        coboxDatForm.Items.Add("TTMMJJJJ")
        coboxDatForm.Items.Add("TT?MM?JJJJ")
        coboxDatForm.Items.Add("MMTTJJJJ")
        coboxDatForm.Items.Add("MM?TT?JJJJ")
        coboxDatForm.SelectedIndex = 0

        ' ShowBinary draws markers from entry 2 on, and both the split and the marker label assume
        ' the first field begins at position 1.
        FieldStart(1) = 1
        ' Reads the first line with whichever encoding button is checked at this point.
        ShowBinary()

        'Zeichcodierung erkennen---------------------------------------------------------------
        DOSChar = False
        ' If any character of the first line has one of the codes listed below, the DOS encoding
        ' is preselected, otherwise ANSI.
        For i = 1 To Len(BinaryRecord)
            k = Asc(Microsoft.VisualBasic.Mid$(BinaryRecord, i, 1))
            If (k = 132 Or k = 148 Or k = 129 Or k = 142) Or _
            (k = 153 Or k = 154 Or k = 225) Or k = 130 Then
                DOSChar = True
                Exit For
            End If
        Next i
        If DOSChar Then radDOS.Checked = True Else radANSI.Checked = True
        '-------------------------------------------------------------------------------------

        'Feldtrenner erkennen --------------------------------------------------------------
        FldSep = 0
        FieldCount = 0
        ' Tests tab and the codes 33 to 47 and 58 to 64 as separator candidates, skipping digits
        ' and letters; the candidate with the highest count wins, and on a tie the one tested
        ' first is kept because the comparison is strict.
        For i = 32 To 93
            If i < 48 Or (i > 57 And i < 65) Then
                ' Code 32 is swapped for 9 so that tab is tested instead of space, and the loop
                ' variable is set back to 32 afterwards so the loop goes on with 33.
                k = 1 : ZZ = 0 : If i = 32 Then i = 9
                ' Counts hits from position 2 on while they lie within the first 100 characters;
                ' the count is one more than the hits. Example: "a;b;c;d;e" has semicolons at 2,
                ' 4, 6 and 8, which gives ZZ = 5.
                Do
                    k = InStr(k + 1, BinaryRecord, Chr(i))
                    ZZ = ZZ + 1
                Loop While k <= 100 And k <> 0
                If ZZ > FieldCount Then FieldCount = ZZ : FldSep = i
                If i = 9 Then i = 32
            End If
        Next i
        ' Fewer than four hits for the best candidate, as in the example above with one semicolon
        ' less, falls back to fixed field widths.
        If FieldCount < 5 Then FldSep = 0
        '---------------------------------------------------------------------------------

        'erkannte Feldtrenner in Listbox anzeigen und Arrays auflösen-------------------------------------------
        If FldSep > 0 Then
            radFiVari.Checked = True
        Else
            ' Fixed widths are guessed from runs of two or more spaces: the first non-space after
            ' a run starts the next field. Example: "Name  Ort   PLZ" gives FieldStart 1, 7 and
            ' 13; a run that reaches the end of the line adds no field.
            Z = 1 : k = 0 : Record = BinaryRecord
            Do
                k = InStr(FieldStart(Z), Record, "  ")
                If k > 0 Then
                    Do
                        k = k + 1
                    Loop While Microsoft.VisualBasic.Mid$(Record, k, 1) = " " And k < Len(Record)
                    If k < Len(Record) Then
                        Z = Z + 1
                        If Z <= MAXFLDIMPORT Then FieldStart(Z) = k
                    End If
                End If
            Loop While k <> 0 And k < Len(Record) And Z <= MAXFLDIMPORT
            ' Setting Checked from code does not raise the Click handlers, so the hint text and
            ' the split are refreshed by the explicit radButtons call that follows.
            radFiFix.Checked = True
        End If
        '------------------------------------------------------------------------------

        radButtons()
        ' Shows the separator as its numeric code; ListSynthese saves this label text rather than
        ' FldSep itself.
        laFldSep.Text = CStr(FldSep)
        tabSteps.TabIndex = 0
        ' The mapping and import steps stay locked until the field split tab has been visited,
        ' where tabSteps_Click unlocks them.
        tabSteps.TabPages(2).Enabled = False
        tabSteps.TabPages(3).Enabled = False

        ' Used by labRecord_MouseMove to show the character under the mouse and its code.
        ToolT = New ToolTip 'für Infos beim überfahren mit der MAUS
        ToolT.AutoPopDelay = 3000
        ToolT.InitialDelay = 0
        ToolT.ReshowDelay = 500
        ToolT.ShowAlways = True

        dgridSource.Width = panFirstRec.Width

        '##################################################################################################################
        DBOpenMyADODBConn(adoImportConn, GloDBLocalOrServer)
        ' Importtypen
        DBOpenADODBRecordSet(False, adoImportConn, adoImportRecSet, "Select * from Importparameter", False)
        ' Must run after the Importparameter recordset is open, since it reads its rows into
        ' comboListen.
        ComboFill()
        'Tabelle DB öffnen für Importziel
        If myTableName = "Mitglieder" _
        Then SQLString = "Select * from Mitglieder"
        If myTableName = "Kassenbuch" _
        Then SQLString = "Select * from Kassenbuch"

        ' Opened on the same connection; its Fields collection defines the targets listed in step
        ' 2.
        DBOpenADODBRecordSet(False, adoImportConn, adoZielRecSet, SQLString, False)
        '##################################################################################################################

        RecordsToSource()

    End Sub

    ''' <summary>
    ''' The link lines are drawn directly on the form, so they are redrawn after each resize;
    ''' DrawLines also recomputes the grid positions from the new width.
    ''' </summary>
    Private Sub frmImportMitgl_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize

        If dgridLeft.Visible Then DrawLines()

    End Sub

    ''' <summary>
    ''' While a left row waits for its target, a rubber-band line follows the cursor over the form
    ''' surface.
    ''' </summary>
    Private Sub frmImportMitgl_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
    Handles Me.MouseMove

        If dgridLeftClickedRow >= 0 Then DrawOneLine(e.X, e.Y)

    End Sub

    Private Sub frmImportMitgl_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
 Handles Me.Click

        ' Clicking the empty form while a left row is pending removes that row's link instead of
        ' setting one.
        If dgridLeftClickedRow >= 0 Then
            'Der User hat den Mauszeiger auf der Form bewegt und dies daher als Doppelklick interpretiert
            FieldLinks(dgridLeftClickedRow + 1) = 0
            dgridLeftClickedRow = -1
            dgridLeft.ClearSelection()

            MarkFields()
        End If

        ' DrawLines clears the whole form surface first, which also wipes the rubber-band line.
        DrawLines()

    End Sub

    Private Sub frmImportMitgl_Closed(ByVal sender As Object, ByVal e As System.EventArgs) _
Handles Me.Closed
        ' Lets each Close run even if an earlier one fails, for example on a recordset that was
        ' never opened.
        On Error Resume Next
        adoImportRecSet.Close()
        adoZielRecSet.Close()
        adoImportConn.Close()
    End Sub


    ''' <summary>
    ''' Runs the work of the tab that was just selected; the ImageIndex of tabs 2 and 3 doubles as
    ''' their lock state (4 and 5 locked, 2 and 3 open).
    ''' </summary>
    Private Sub tabSteps_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabSteps.Click
        '----------------------------------------------------------------------------------

        Dim i As Short

        If ImportLaeuft Then tabSteps.SelectedIndex = 3 : Exit Sub
        ' A tab whose image index is above 3 is locked, so selecting it does nothing.
        If tabSteps.TabPages(tabSteps.SelectedIndex).ImageIndex > 3 Then Exit Sub

        Select Case tabSteps.SelectedIndex

            ' Going back to the raw list locks the later steps, since the split and links may no
            ' longer fit.
            Case 0 'Orginal-Datensätze auflisten
                dgridSource.Visible = True
                dgridLeft.Visible = False
                dgridRight.Visible = False
                RecordsToSource()
                tabSteps.TabPages(2).Enabled = False
                tabSteps.TabPages(2).ImageIndex = 4
                tabSteps.TabPages(3).Enabled = False
                tabSteps.TabPages(3).ImageIndex = 5


            ' FieldsToSource only runs when SelectedIndex is 1, which holds here; the split result
            ' unlocks the mapping step.
            Case 1 'Datensätze in Felder aufteilen und auflisten
                dgridSource.Visible = True
                dgridLeft.Visible = False
                dgridRight.Visible = False
                FieldsToSource()
                tabSteps.TabPages(2).Enabled = True
                tabSteps.TabPages(2).ImageIndex = 2
                tabSteps.TabPages(3).Enabled = False
                tabSteps.TabPages(3).ImageIndex = 5


            ' Builds both mapping grids from the state left by step 1: the left grid takes row 0
            ' of dgridSource, that is the split first record.
            Case 2
                dgridSource.Visible = False
                dgridLeft.Enabled = True
                dgridRight.Enabled = True
                dgridLeft.Visible = True
                dgridRight.Visible = True

                '    dgridlefft füllen mit der Anzahl der felder
                dgridLeft.Columns.Clear()
                dgridLeft.Columns.Add("FNum", "Nr.")
                dgridLeft.Columns.Add("FCont", "Feldinhalt")
                dgridLeft.RowHeadersWidth = 4
                dgridLeft.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                dgridLeft.Columns(0).DefaultCellStyle.BackColor = SystemColors.ControlLight

                ' RecFiZl is the field count of the first record, as FieldsToSource restores it to
                ' that value when later records differ.
                For i = 0 To RecFiZl - 1
                    dgridLeft.Rows.Add(i + 1, dgridSource.Item(i + 1, 0).Value)
                Next i

                '   dgridRight füllen mit den feldern der Datei
                dgridRight.Columns.Clear()
                dgridRight.Columns.Add("FName", "Feldname")
                dgridRight.Columns.Add("FType", "Datentyp")
                dgridRight.RowHeadersWidth = 4
                ' Row k of dgridRight (0-based) is target field k, so a link to it is stored as k
                ' + 1.
                For i = 0 To adoZielRecSet.Fields.Count - 1
                    dgridRight.Rows.Add( _
                    adoZielRecSet.Fields(i).Name, _
                    DBFTypeConv("ADOType", "Klartext", _
                    CStr(adoZielRecSet.Fields(i).Type)))
                Next i
                ' For Kassenbuch only the displayed type of these rows changes; its values are
                ' copied as text into KBRecord entries during the import.
                If myTableName = "Kassenbuch" Then
                    ' nutze die 3 zahlen spalten im kassebuch als Text
                    For i = 4 To 7
                        dgridRight.Item(1, i).Value = "Text"
                    Next i
                    dgridRight.Item(1, 9).Value = "Text"

                End If
                ' UBound on a FieldLinks array that was never sized raises an error; Resume Next
                ' then leaves i at 0, which triggers the automatic linking in ListReset.
                On Error Resume Next 'Falls keine Liste noch erstellt ist,
                i = 0
                i = UBound(FieldLinks, 1)
                On Error GoTo 0      'kann die Liste neu geschrieben werden
                If i = 0 Then ListReset()
                ' An array that is shorter than the list of fields, such as one loaded by
                ' ListAnalyse, is extended with unlinked entries while its existing links are
                ' kept.
                If i > 0 And i < dgridLeft.Rows.Count Then ReDim Preserve FieldLinks(dgridLeft.Rows.Count)

                'dgridleft und dgridright verfügbar machen
                dgridLeft.Visible = True
                dgridRight.Visible = True

                'Als nächstes Feldzuordnung anzeigen vom ersten Datensatz
                DrawLines()

                MarkFields()

                ' The scroll bar picks which row of dgridSource feeds the left grid, 0 to the read
                ' limit minus one.
                scrollRecords.Maximum = CInt(Val(texMaxDS.Text) - 1)
                If Val(texMaxDS.Text) < 10 Then scrollRecords.LargeChange = 2

                laFootAkt.Text = "0"

                tabSteps.TabPages(3).Enabled = True
                tabSteps.TabPages(3).ImageIndex = 3

            Case 3 ' Übernehmen der Datensätze

                ' Freezes the links while the import step is shown.
                dgridLeft.Enabled = False
                dgridRight.Enabled = False


                ' Shows image 0 of the status light; ImportTextRecords switches to image 2 after a
                ' run without errors or stops.
                picAmpel.Image = imageSigns.Images.Item(0)



        End Select

    End Sub

    ''' <summary>
    ''' Lists each line up to the read limit; a blank line or the end of the file lowers texMaxDS to
    ''' the count so far, which FieldsToSource and the scroll bar then rely on as the row count.
    ''' </summary>
    Private Sub RecordsToSource()
        '------------------------------------------------------------------------------------------------
        'lese pro Datensatz eine Zeile in Grid samt Zeilennummer

        Dim i As Short
        ' Refreshes the first line and its markers in the current encoding before listing.
        ShowBinary()

        dgridSource.Columns.Clear()
        dgridSource.Columns.Add("RNum", "Nr.")
        dgridSource.Columns.Add("DSatz", "Datensatz")
        dgridSource.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgridSource.Columns(0).DefaultCellStyle.BackColor = SystemColors.ControlLight

        ' The line count returned by OPEN is not needed here and is overwritten by the first NEXT.
        Record = StreamRecord("OPEN")
        Record = StreamRecord("NEXT")
        i = 0
        Do
            i = i + 1
            dgridSource.Rows.Add(i, Record)
            Record = StreamRecord("NEXT")
            ' In Visual Basic a Nothing string compares equal to "", so both the end of the file
            ' and an empty line end the list here. Example: a 3-line file with limit 100 sets
            ' texMaxDS to 3 on the third pass.
            If Record = "" Then texMaxDS.Text = Str(i)
            If i >= Val(texMaxDS.Text) Then Record = "** EOF **"
        Loop Until Record = "** EOF **"
        Record = StreamRecord("CLOSE")

        laFootRec.Text = CStr(i)
    End Sub

    ''' <summary>
    ''' Changing the encoding rereads the first line and the raw listing; the split view is rebuilt
    ''' when tab 1 is selected again.
    ''' </summary>
    Private Sub radCodierung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles radDOS.Click, radANSI.Click, radASCII.Click, radUTF8.Click
        RecordsToSource()
    End Sub

    ''' <summary>
    ''' Shows one row per record with one column per field; the column count comes from the first
    ''' record, and a later record with a different count stops the listing.
    ''' </summary>
    Private Sub FieldsToSource()
        '-------------------------------------------------------------------------------------------------
        'lese pro Datensatz einen Datenvektor in Grid samt Zeile n- und -Feldnummer

        Dim i, k, Z As Integer
        Dim Fehler As Boolean

        ' Returns unless the split tab is showing, so the calls from radButtons and the mouse
        ' handlers have no effect on other tabs.
        If tabSteps.SelectedIndex <> 1 Then Exit Sub

        Fehler = False

        dgridSource.Columns.Clear()

        Record = StreamRecord("OPEN")
        Record = StreamRecord("NEXT")
        FieldsGen()


        dgridSource.Columns.Add("RNum", "Nr.")
        For i = 1 To RecFiZl
            dgridSource.Columns.Add(CStr(i), CStr(i))
        Next i

        dgridSource.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgridSource.Columns(0).DefaultCellStyle.BackColor = SystemColors.ControlLight

        i = 0
        ' Z remembers the first record's field count for comparing each later record.
        Z = RecFiZl
        Do
            dgridSource.Rows.Add()
            i = i + 1
            dgridSource.Item(0, dgridSource.Rows.Count - 1).Value = i

            For k = 1 To RecFiZl
                dgridSource.Item(k, dgridSource.Rows.Count - 1).Value = RecField(k)
            Next k

            If Fehler Then
                MessageBox.Show("Die Zahl der Datenfelder des 1. Datensatzes ist: " & Str(Z) & vbCrLf & vbCrLf _
                & "Bitte korrigieren Sie den Datensatz Nr." & Str(i) & vbCrLf _
                & "Die Verarbeitung wird abgebrochen.", "Datensatz " & Str(i) & " mit" & _
                Str(RecFiZl) & " Datenfeldern", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Do
            End If
            Record = StreamRecord("NEXT")
            FieldsGen()
            ' A record with another field count is cut back to Z columns for display and flagged;
            ' the next pass adds it as a row, shows the message naming it, and leaves the loop.
            If Z <> RecFiZl Then RecFiZl = Z : Fehler = True

            ' The loop ends only through this count, which is why RecordsToSource must have capped
            ' texMaxDS at the real number of lines.
            If i >= Val(texMaxDS.Text) Then Record = "** EOF **"
        Loop Until Record = "** EOF **"
        Record = StreamRecord("CLOSE")

        laFootRec.Text = CStr(i)
        laFootFld.Text = CStr(RecFiZl)
    End Sub

    ''' <summary>
    ''' Reads only the first line, shows it in labRecord, and draws a "|" in labFieldMark under
    ''' every field start from the second field on.
    ''' </summary>
    Private Sub ShowBinary()
        '-------------------------------------------------------------------------------------

        Dim i As Short
        Dim R As String

        BinaryRecord = ""
        BinaryRecord = StreamRecord("OPEN")
        ' StreamRecord returns "Fehler" when opening or reading fails; that case is reported here
        ' and the labels keep their previous text.
        If BinaryRecord = "Fehler" Then
            MessageBox.Show("Kein Zugriff möglich.", _
            myFileName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Exit Sub
        End If
        BinaryRecord = StreamRecord("NEXT")
        ' The CLOSE result is discarded; R is then set to the first line for the labels.
        R = StreamRecord("CLOSE")

        R = BinaryRecord
        Me.labRecord.Text = R
        ' The marker label is as long as the line, so marker position n sits under character n.
        Me.labFieldMark.Text = StrDup(Len(R), " ")

        For i = 2 To UBound(FieldStart)
            If FieldStart(i) > 0 Then _
            Mid$(Me.labFieldMark.Text, FieldStart(i), 1) = "|"
        Next i

    End Sub

    ''' <summary>
    ''' Maps the mouse x pixel to a character column, assuming a 6-pixel left margin and 9.273
    ''' pixels per character; CShort rounds, so e.X = 25 gives 19 / 9.273 + 1 = 3.05, column 3.
    ''' </summary>
    Private Sub labRecord_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
    Handles labRecord.MouseMove
        Dim C As Short
        Dim Z As String

        C = CShort((e.X - 6) / 9.273 + 1)
        If C >= 1 And C <= BinaryRecord.Length Then
            Z = Mid$(BinaryRecord, C, 1)
            ToolT.SetToolTip(labRecord, "Zeichen: " & Z & " ASCII-Code = " & Str(Asc(Z)))
        End If

    End Sub

    Private Sub labRecord_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
    Handles labRecord.MouseDown

        Dim C As Short

        ' Same pixel mapping as in MouseMove; the click edits the separator or a field boundary,
        ' then the split view is rebuilt.
        C = CShort((e.X - 6) / 9.273 + 1)
        ShowFieldSep(C)
        FieldsToSource()

    End Sub

    ''' <summary>
    ''' Clicking the marker label edits boundaries at the same columns as clicking the line above
    ''' it.
    ''' </summary>
    Private Sub labFieldMark_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
    Handles labFieldMark.MouseDown
        '--------------------------------------------------

        ShowFieldSep(CShort((e.X - 6) / 9.273 + 1))

        FieldsToSource()

    End Sub


    ''' <summary>
    ''' Only acts on the split tab: with a separator it takes the clicked character as the new
    ''' separator, with fixed widths it toggles a field start at the clicked column.
    ''' </summary>
    Private Sub ShowFieldSep(ByVal ChrPos As Short)
        '-------------------------------------------------------------------------------------------------------------------


        Dim i, Z As Short

        If tabSteps.SelectedIndex <> 1 Then Exit Sub

        'Trennzeichen anklicken
        '-------------------------------------------------------------------------------------------------------------------

        If ChrPos < 1 Or ChrPos > Len(Me.labFieldMark.Text) Then Exit Sub 'Trennzeichen außerhalb der Zeile angeklickt

        If radFiVari.Checked Then 'Trennzeichen ändern  
            ' The separator becomes the character under the click, so clicking any comma in the
            ' line switches the split to commas.
            FldSep = Asc(Mid$(BinaryRecord, ChrPos, 1))
            laFldSep.Text = CStr(FldSep)

        Else 'neue Feldbegrenzung definieren oder vorhandene entfernen

            ' Inserts the new start into FieldStart and keeps it ascending. Example: 1, 7, 13 and
            ' a click at 10 finds the first zero at index 4, moves 13 up to it and puts 10 at
            ' index 3, giving 1, 7, 10, 13.
            If Mid$(labFieldMark.Text, ChrPos, 1) = " " Then 'neues Trennzeichen
                Mid$(Me.labFieldMark.Text, ChrPos, 1) = "|"
                'Position ChrPos an richtige Stelle im Array mit früheren und späteren Positionen einfügen
                Do
                    Z = Z + 1
                Loop Until FieldStart(Z) = Nothing
                For i = Z To 1 Step -1
                    If FieldStart(i - 1) > ChrPos Then
                        FieldStart(i) = FieldStart(i - 1)
                    Else
                        FieldStart(i) = ChrPos : Exit For
                    End If
                Next

            Else 'vorhandenes Trennzeichen löschen
                ' Removes the clicked start and shifts the later entries down until the
                ' terminating zero has been copied. Example: deleting 10 from 1, 7, 10, 13 gives
                ' 1, 7, 13.
                Mid$(Me.labFieldMark.Text, ChrPos, 1) = " "

                'fraglichen Eintrag suchen       
                Do
                    Z = Z + 1
                Loop Until FieldStart(Z) = ChrPos Or Z > 77
                Do
                    FieldStart(Z) = FieldStart(Z + 1) : Z = Z + 1
                Loop Until FieldStart(Z) = Nothing
            End If

        End If

    End Sub

    Private Sub radFiFix_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles radFiFix.Click
        radButtons()

    End Sub

    Private Sub radFiVari_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles radFiVari.Click
        radButtons()

    End Sub

    ''' <summary>
    ''' Updates the hint for the chosen split mode and rebuilds the split view; the split itself
    ''' only changes on tab 1.
    ''' </summary>
    Private Sub radButtons()

        If radFiFix.Checked Then
            laHinweis3.Text = "Zur Änderung bitte die Feldlängen mit Mausklick markieren."
        End If
        If radFiVari.Checked Then
            laHinweis3.Text = "Zur Änderung bitte das Trennzeichen anklicken."
        End If
        FieldsToSource()
    End Sub

    ''' <summary>
    ''' OPEN counts the lines and reopens the file in the chosen encoding, NEXT returns the next
    ''' line or Nothing at the end, and CLOSE closes the reader and returns "".
    ''' </summary>
    Private Function StreamRecord(ByVal Mode As String) As String
        '----------------------------------------------------------------------------------------------------
        'Liest einen Vektor ein
        'Datei kann auch vom Typ ASCII sein. ( proceed)

        Dim Record As String = ""
        ' This local Record hides the form's Record field, so callers must store the return value
        ' themselves.
        Dim i As Integer
        Dim E850, EASC, EDOS, EUTF As System.Text.Encoding

        ' The DOS option reads with code page 852.
        E850 = System.Text.Encoding.GetEncoding(852) 'Codepage 852: Central Europe (DOS)
        EASC = System.Text.Encoding.ASCII            'US-ASCII	Codepage 20127
        EDOS = System.Text.Encoding.Default          'the ANSI code page of the operating system 
        EUTF = System.Text.Encoding.UTF8             'für Anlauf 00 prüfen

        ' Any failure returns "Fehler". Only
        ' ShowBinary checks for that value.
        On Error GoTo 5

        Select Case Mode
            Case "OPEN"
                ' The counting pass uses the default reader, which only affects the count, not the
                ' text later read with the chosen encoding.
                TextReader = New IO.StreamReader(myFileName)
                i = 0
                ' The count includes the final read that returns Nothing, so a 3-line file returns
                ' " 4"; Str adds a leading space and callers parse it with Val.
                Do
                    i = i + 1
                    Record = TextReader.ReadLine

                Loop While Record IsNot Nothing
                Record = Str(i)
                TextReader.Close()

                If radDOS.Checked Then
                    TextReader = New IO.StreamReader(myFileName, E850)
                End If
                If radASCII.Checked Then
                    TextReader = New IO.StreamReader(myFileName, EASC)
                End If
                If radANSI.Checked Then
                    TextReader = New IO.StreamReader(myFileName, EDOS)
                End If
                If radUTF8.Checked Then
                    TextReader = New IO.StreamReader(myFileName, EUTF)
                End If

                ' Every OPEN, including those of the preview steps, clears a pending stop request.
                StoppGetRecords = False

            Case "NEXT"
                Record = TextReader.ReadLine

            Case "CLOSE"
                TextReader.Close()
        End Select

        Return Record

5:      Return "Fehler"

    End Function

    ''' <summary>
    ''' Splits the shared Record into RecField(1..RecFiZl), either at FldSep or at the FieldStart
    ''' positions, then cleans each value.
    ''' </summary>
    Sub FieldsGen()


        Dim i, k As Integer
        Dim R, Z As String

        ' The end marker leaves the previous fields in place.
        If Record = "** EOF **" Then Exit Sub

        For i = 1 To MAXFLDIMPORT
            RecField(i) = ""
        Next i
        RecFiZl = 0

        ' Each separator closes a field and the text after the last one becomes the last field.
        ' Example: "a;b;c" gives a, b, c; "a;b;" gives a third, empty field; an empty line gives
        ' one empty field.
        If radFiVari.Checked Then 'variable Feldlängen
            i = 0

            Do
                k = i + 1
                i = InStr(k, Record, Chr(FldSep))

                If i > 0 Then
                    RecFiZl = RecFiZl + 1
                    RecField(RecFiZl) = Mid$(Record, k, i - k)
                End If

            Loop While i <> 0 And RecFiZl <> MAXFLDIMPORT

            ' Text after the 120th field is dropped with a warning.
            If RecFiZl < MAXFLDIMPORT Then
                RecFiZl = RecFiZl + 1
                RecField(RecFiZl) = Mid$(Record, k)
            Else
                MessageBox.Show("Mehr als " & Str(MAXFLDIMPORT) & " Datenfelder!", _
                                    "Datenfelder", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Else 'feste Feldlängen
            ' Field i runs from FieldStart(i) up to the character before FieldStart(i + 1), and
            ' the last field runs to the end of the line. Example: starts 1, 7, 13 on "Name  Ort
            ' PLZ" give "Name  ", "Ort   " and "PLZ" before trimming.
            i = 1
            Do
                If FieldStart(i + 1) > 0 Then RecField(i) _
                = Mid$(Record, FieldStart(i), FieldStart(i + 1) - FieldStart(i))
                i = i + 1
            Loop Until i > MAXFLDIMPORT Or FieldStart(i) = Nothing
            RecFiZl = i - 1 : RecField(RecFiZl) = Mid$(Record, FieldStart(RecFiZl))
        End If

        'Unarten aus Strings entfernen
        For i = 1 To RecFiZl

            R = ""

            ' Drops characters with codes below 32, tabs included, then removes double quotes and
            ' surrounding spaces.
            For k = 1 To Len(RecField(i))
                Z = Mid$(RecField(i), k, 1)
                If Asc(Z) > 31 _
                Then R = R & Z
            Next k
            R = Replace(R, Chr(34), "")
            RecField(i) = Trim(R)

            ' The text NULL in any letter case becomes an empty value, which the import then
            ' skips.
            If UCase(RecField(i)) = "NULL" Then RecField(i) = ""

        Next i

    End Sub

    ''' <summary>
    ''' Sizes FieldLinks to one entry per left row plus the unused index 0, and links a source field
    ''' to the target column whose name equals its first-record text, ignoring case; a header line
    ''' with column names is therefore mapped automatically.
    ''' </summary>
    Private Sub ListReset()
        '-------------------------------------------------------------------------------------
        ' dgridLeft muss schon vorher definiert worden sein
        ' ausserdem soll FieldLinks zu 0 gesetzt werden

        Dim i, k As Short

        ReDim FieldLinks(dgridLeft.Rows.Count)

        For i = 1 To dgridLeft.Rows.Count
            FieldLinks(i) = 0
        Next i

        For i = 1 To dgridLeft.Rows.Count
            For k = 1 To adoZielRecSet.Fields.Count
                If UCase(dgridLeft.Item(1, i - 1).Value) = UCase(adoZielRecSet.Fields(k - 1).Name) Then
                    FieldLinks(i) = k
                    Exit For
                End If
            Next
        Next i

    End Sub

    ''' <summary>
    ''' Returns the 1-based position of the target field with exactly this name (case-sensitive), or
    ''' 0 if there is none.
    ''' </summary>
    Private Function SearchZiel(ByVal S As String) As Short
        Dim i As Short
        SearchZiel = 0
        For i = 0 To adoZielRecSet.Fields.Count - 1
            If adoZielRecSet.Fields(i).Name = S Then SearchZiel = i + 1 : Exit For
        Next i
    End Function

    ''' <summary>
    ''' Clears the form surface, lays out the two grids so the middle third stays free, and draws a
    ''' blue line for each link.
    ''' </summary>
    Sub DrawLines()
        '-------------------------------------------------------------
        ' zeichne alle Verbindungsstriche zw. den dgridLeft und dgridRight Grids.

        Const ZeilenHoehe As Integer = 20
        Dim myPen As Pen
        Dim g As System.Drawing.Graphics
        Dim X1 As Integer
        Dim Y1 As Integer
        Dim X2 As Integer
        Dim Y2 As Integer
        Dim i, k As Short


        If tabSteps.SelectedIndex = 2 Then
            myPen = New Pen(Color:=Color.Blue(), Width:=2)

            g = CreateGraphics()
            g.Clear(SystemColors.Control)

            ' Example: Width 916 gives each grid a width of 300, the left grid at x = 8 and the
            ' right grid at x = 592.
            dgridLeft.Left = 8
            dgridLeft.Width = CInt((Width - 16) / 3)
            dgridRight.Left = dgridLeft.Width * 2 - 8
            dgridRight.Width = dgridLeft.Width

            For i = 1 To dgridLeft.Rows.Count

                ' Only linked entries are drawn; FieldLinks must have at least as many entries as
                ' there are left rows.
                If FieldLinks(i) > 0 Then
                    X1 = dgridLeft.Left + dgridLeft.Width
                    If dgridLeft.FirstDisplayedScrollingRowIndex > i Then
                        Y1 = dgridLeft.Top  'ab oberer Kante der Zeile
                    ElseIf dgridLeft.FirstDisplayedScrollingRowIndex + dgridLeft.DisplayedRowCount(False) < i Then
                        Y1 = dgridLeft.Top + dgridLeft.Height 'ab unterer Kante der Zeile
                    Else
                        ' ZeilenHoehe matches the row height of 20 set for both grids, and one row height
                        ' is left for the column header. Example: first visible row 0 and i = 3
                        ' give Top + 70. Links to rows scrolled out of view end at the grid's top
                        ' or bottom edge.
                        Y1 = dgridLeft.Top + ZeilenHoehe * (i - dgridLeft.FirstDisplayedScrollingRowIndex) + ZeilenHoehe \ 2  'ab Zeilenmitte
                    End If
                    X2 = dgridRight.Left
                    k = FieldLinks(i)
                    ' The target row uses the same rule as the left side, with the stored column
                    ' number k in place of the row number.
                    If dgridRight.FirstDisplayedScrollingRowIndex > k Then
                        Y2 = dgridRight.Top 'ab oberer Kante der Zeile
                    ElseIf dgridRight.FirstDisplayedScrollingRowIndex + dgridRight.DisplayedRowCount(False) < k Then
                        Y2 = dgridRight.Top + dgridRight.Height 'ab unterer Kante der Zeile
                    Else
                        Y2 = dgridRight.Top + ZeilenHoehe * (k - dgridRight.FirstDisplayedScrollingRowIndex) + ZeilenHoehe \ 2  'ab Zeilenmitte
                    End If
                    g.DrawLine(myPen, X1, Y1, X2, Y2)

                End If
            Next i

            myPen.Dispose()
            g.Dispose()
        End If

    End Sub
    ''' <summary>
    ''' End point of the last rubber-band line, kept so DrawOneLine can erase it on the next mouse
    ''' move.
    ''' </summary>
    Dim n As Single
    Dim p As Single


    ''' <summary>
    ''' Erases the previous rubber-band line by redrawing it in the background colour, then draws a
    ''' red one from the middle of the pending left row to the cursor.
    ''' </summary>
    Sub DrawOneLine(ByVal X2 As Single, ByVal Y2 As Single)
        '---------------------------------------------------------------------------------


        Dim myPen = New Pen(Color:=SystemColors.Control, Width:=2)

        Dim X1 As Single = dgridLeft.Left + dgridLeft.Width
        ' Same 20-pixel row geometry as in DrawLines: 0-based row r with first visible row 0 ends
        ' at Top + (r + 1) * 20 + 10.
        Dim Y1 As Single = dgridLeft.Top + (dgridLeftClickedRow + 1 - dgridLeft.FirstDisplayedScrollingRowIndex) * 20 + 10
        Dim g As Graphics = CreateGraphics()

        'Bisherige Linie löschen
        g.DrawLine(myPen, X1, Y1, n, p)

        'neue Linie neu zeichnen
        myPen.Color() = Color.Red()
        g.DrawLine(myPen, X1, Y1, X2, Y2)
        n = X2
        p = Y2

        myPen.Dispose()
        g.Dispose()

    End Sub

    ''' <summary>
    ''' Only a click on the content column starts a link; the row stays pending until a target or
    ''' the empty form is clicked.
    ''' </summary>
    Private Sub dgridLeft_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgridLeft.CellClick
        ' den feldinahlt links markieren

        If e.ColumnIndex = 1 Then
            dgridLeftClickedRow = e.RowIndex
            DrawLines()
        End If

    End Sub

    Private Sub dgridRight_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgridRight.CellClick
        ' den feldinhalt rechts als verknüpft zeichnen'

        FieldLinks(dgridLeftClickedRow + 1) = e.RowIndex + 1
        dgridLeftClickedRow = -1
        dgridLeft.ClearSelection()
        dgridRight.ClearSelection()

        DrawLines()
        MarkFields()

    End Sub
    ''' <summary>
    ''' Shows the chosen record's field values in the left grid so the links can be checked against
    ''' other records; the links themselves are unchanged.
    ''' </summary>
    Private Sub scrollRecords_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles scrollRecords.ValueChanged
        ' displays the data in the left grid

        Dim i As Short

        dgridLeft.Rows.Clear()

        For i = 0 To RecFiZl - 1
            dgridLeft.Rows.Add(i + 1, dgridSource.Item(i + 1, scrollRecords.Value).Value)
        Next i
        MarkFields()

        laFootAkt.Text = Str(scrollRecords.Value)
    End Sub
    ''' <summary>
    ''' Scrolling changes which rows are visible, so every line end is computed again.
    ''' </summary>
    Private Sub dgridLeftRight_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) _
    Handles dgridLeft.Scroll, dgridRight.Scroll
        ' Linien neu zeichnen
        DrawLines()
    End Sub


    ''' <summary>
    ''' Resets all target rows, then colours each linked source cell and its target row; an unlinked
    ''' source cell goes back to the window colour.
    ''' </summary>
    Private Sub MarkFields()
        'markiert alle Gegenfelder in hellblau
        Dim i As Short

        For i = 1 To dgridRight.Rows.Count
            dgridRight.Rows(i - 1).DefaultCellStyle.BackColor = SystemColors.Window
        Next i
        For i = 1 To dgridLeft.Rows.Count
            If FieldLinks(i) > 0 Then
                dgridLeft.Item(1, i - 1).Style.BackColor = Color.LightSkyBlue
                dgridRight.Rows(FieldLinks(i) - 1).DefaultCellStyle.BackColor = Color.LightSkyBlue
            Else
                dgridLeft.Item(1, i - 1).Style.BackColor = SystemColors.Window
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Runs the import without saving; the Finally block clears the running flag even if an error
    ''' leaves the method.
    ''' </summary>
    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
        StoppGetRecords = False
        Try
            ImportTextRecords(True)
        Finally
            ImportLaeuft = False
        End Try

    End Sub

    ''' <summary>
    ''' Runs the real import, with the same reset of the running flag.
    ''' </summary>
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click

        StoppGetRecords = False
        Try
            ImportTextRecords(False)
        Finally
            ImportLaeuft = False
        End Try

    End Sub
    ''' <summary>
    ''' Reads every line, converts each linked field by the target column type, and adds a row per
    ''' line; in test mode, and always for Kassenbuch, the row is cancelled, and Kassenbuch values
    ''' are gathered in KBRecord entries instead.
    ''' </summary>
    Private Sub ImportTextRecords(ByVal TEST As Boolean)

        Dim i, AnzRec, GMNR As Integer
        Dim J As Integer = 0
        Dim R, Msg As String
        Dim K, Z, AnzZiel As Short
        Dim StartPos As Short = -1
        ' One entry per line read, at index J; index 0 stays empty.
        Dim kontoeinst(0) As KBRecord
        ' Row 0 holds a column name, row 1 the longest overflowing length, row 2 "line:content" of
        ' that value; column 0 is a placeholder, so real entries start at 1.
        Dim FehlerFld(,) As String = {{""}, {""}, {""}}
        Dim MaxZ As Short
        Dim gefunden As Short = 0

        ' Line count plus one, used only to scale the progress bar.
        AnzRec = CInt(Val(StreamRecord("OPEN")))
        ImportLaeuft = True
        ProgressBar1.Visible = True

        ' When the first line holds field names it is read and discarded before the loop.
        If chFirstRecord.Checked Then
            'Liste der eigentlichen Datenfelder übergehen
            Record = StreamRecord("NEXT")
        End If

        ' Next free member number, handed out to Mitglieder rows that get no value for their first
        ' column.
        GMNR = GetNextGMNr(GloADOConn, False)

        ' Ends when the stop flag is set or NEXT has returned Nothing at the end of the file.
        While StoppGetRecords = False And Record IsNot Nothing

            J = J + 1

            Record = StreamRecord("NEXT")
            'Dann Schreiben der Daten
            If (Not Record Is Nothing) Then

                ReDim Preserve kontoeinst(J)
                FieldsGen()
                ' A new row is started for every line, also in test mode, and is either saved or
                ' cancelled below.
                adoZielRecSet.AddNew()
                ' A failing conversion jumps to the handler at label 9, which reports it and
                ' resumes after the failing statement, so that column keeps no value.
                On Error GoTo 9
                ' Only fields that exist both in the record and in the link list are handled.
                For i = 1 To Math.Min(RecFiZl, UBound(FieldLinks))
                    ' Empty values are skipped, so the column keeps its default or Null.
                    If FieldLinks(i) > 0 And RecField(i) <> "" Then

                        R = RecField(i)
                        ' K is the 0-based index of the target column.
                        K = FieldLinks(i) - 1

                        If myTableName = "Kassenbuch" Then

                            With kontoeinst(J)

                                ' For Kassenbuch the target column number picks the KBRecord
                                ' member; column 0 has no member and is ignored.
                                Select Case K

                                    Case 1
                                        .Abschnitt = R
                                    Case 2
                                        .Folge = Val(R)
                                    Case 3
                                        .Datum = CDate(R)
                                    Case 4
                                        .Position = R
                                    Case 5
                                        ' Cut to the defined size of the Verwendungszweck column.
                                        .Verwendungszweck = Microsoft.VisualBasic.Left(R, adoZielRecSet.Fields("Verwendungszweck").DefinedSize)
                                    Case 6
                                        .Mitglied = R
                                    Case 7
                                        .Gruppe = R
                                    Case 8
                                        .Steuersatz = R
                                    Case 9
                                        .Betrag = R
                                    Case 10
                                        .Konto = R
                                    Case 11
                                        .Auszug = Val(R)
                                End Select

                            End With

                        Else

                            ' Converts the text by the ADO type of the target column; values that
                            ' do not convert go to the handler.
                            Select Case adoZielRecSet.Fields(K).Type

                                Case DataTypeEnum.adBoolean, DataTypeEnum.adTinyInt
                                    ' Only WAHR or JA in any letter case give True; every other
                                    ' text gives False.
                                    If UCase(R) = "WAHR" Or UCase(R) = "JA" Then R = "TRUE" Else R = "FALSE"
                                    adoZielRecSet.Fields(K).Value = CBool(R)

                                Case DataTypeEnum.adCurrency, DataTypeEnum.adNumeric
                                    ' CDec, CInt, CSng, CDbl and CDate use the current culture.
                                    ' They throw on text they cannot convert, and the handler at
                                    ' the end of this method reports that.
                                    adoZielRecSet.Fields(K).Value = CDec(R)
                                Case DataTypeEnum.adSmallInt
                                    adoZielRecSet.Fields(K).Value = CInt(R)

                                Case DataTypeEnum.adUnsignedTinyInt
                                    adoZielRecSet.Fields(K).Value = CInt(R)
                                Case DataTypeEnum.adInteger
                                    adoZielRecSet.Fields(K).Value = CInt(R)
                                Case DataTypeEnum.adSingle
                                    adoZielRecSet.Fields(K).Value = CSng(R)
                                Case DataTypeEnum.adDouble
                                    adoZielRecSet.Fields(K).Value = CDbl(R)

                                ' Reorders the text into day.month.year before CDate, as the
                                ' selected format says. Example: format 1 takes characters 7-8 as
                                ' day, 5-6 as month and 1-4 as year; the formats with "?" expect
                                ' one separator character at positions 3 and 6.
                                Case DataTypeEnum.adDate, DataTypeEnum.adDBDate, DataTypeEnum.adDBTimeStamp
                                    Select Case coboxDatForm.SelectedIndex
                                        Case 0 'entfällt
                                        Case 1 'JJJJMMTT
                                            R = Mid(R, 7, 2) & "." & Mid(R, 5, 2) & "." & Mid(R, 1, 4)
                                        Case 2 'TTMMJJJJ
                                            R = Mid(R, 1, 2) & "." & Mid(R, 3, 2) & "." & Mid(R, 5, 4)
                                        Case 3 'TT?MM?JJJJ
                                            R = Mid(R, 1, 2) & "." & Mid(R, 4, 2) & "." & Mid(R, 7, 4)
                                        Case 4 'MMTTJJJJ
                                            R = Mid(R, 3, 2) & "." & Mid(R, 1, 2) & "." & Mid(R, 5, 4)
                                        Case 5 'MM?TT?JJJJ
                                            R = Mid(R, 4, 2) & "." & Mid(R, 1, 2) & "." & Mid(R, 7, 4)
                                    End Select
                                    adoZielRecSet.Fields(K).Value = CDate(R)


                                Case DataTypeEnum.adVarWChar

                                    ' Longer text is cut to the column size and the longest
                                    ' overflow per column is noted. Example: a 42-character value
                                    ' for a 30-character column adds an entry with 42 and its
                                    ' line; a later 35-character value for that column leaves it
                                    ' unchanged.
                                    MaxZ = adoZielRecSet.Fields(K).DefinedSize
                                    If MaxZ < Len(R) Then
                                        gefunden = 0
                                        AnzZiel = UBound(FehlerFld, 2)
                                        For Z = 0 To AnzZiel
                                            If FehlerFld(0, Z) = adoZielRecSet.Fields(K).Name Then
                                                If Len(R) > FehlerFld(1, Z) Then
                                                    FehlerFld(1, Z) = Len(R)
                                                    FehlerFld(2, Z) = Str(J) & ":" & R
                                                End If
                                                gefunden = Z

                                            End If

                                        Next Z
                                        If gefunden = 0 Then
                                            gefunden = AnzZiel + 1
                                            ReDim Preserve FehlerFld(2, gefunden)
                                            FehlerFld(0, gefunden) = adoZielRecSet.Fields(K).Name
                                            FehlerFld(1, gefunden) = Len(R)
                                            FehlerFld(2, gefunden) = Str(J) & ":" & R
                                        End If

                                    End If

                                    adoZielRecSet.Fields(K).Value = _
                                    Microsoft.VisualBasic.Left(R, MaxZ)

                                ' Long text columns take the value uncut.
                                Case DataTypeEnum.adLongVarWChar
                                    adoZielRecSet.Fields(K).Value = R

                                ' An unsupported column type ends the import: i = RecFiZl ends the
                                ' field loop, the stop flag ends the line loop after this row is
                                ' finished, and StartPos = 0 prevents the success image.
                                Case Else
                                    Msg = "Import von Datensatz Nr.:" & J & vbCrLf & _
                                    "FeldTyp: " &
                                    DBFTypeConv("ADOType", "Klartext", CStr(adoZielRecSet.Fields(K).Type)) &
                                    vbCrLf & "Feldinhalt: " & R & vbCrLf &
                                    "nach Datenfeld: " & adoZielRecSet.Fields(K).Name
                                    MessageBox.Show(Msg, "Fehler beim Datenimport", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    i = RecFiZl
                                    StoppGetRecords = True
                                    StartPos = 0

                            End Select
                        End If
                    End If
                Next i
                On Error GoTo 0

                ' In test mode, and always for Kassenbuch, the row is discarded; Kassenbuch values
                ' go to ReadKBRecords after the loop instead.
                If TEST Or myTableName = "Kassenbuch" Then
                    adoZielRecSet.CancelUpdate()
                Else
                    If myTableName = "Mitglieder" Then
                        ' A Mitglieder row without a value in its first column gets the next
                        ' member number, and one without a value in its second column gets today's
                        ' date.
                        If adoZielRecSet.Fields(0).Value Is DBNull.Value Then
                            adoZielRecSet.Fields(0).Value = GMNR
                            GMNR = GMNR + 1
                        End If

                        If adoZielRecSet.Fields(1).Value Is DBNull.Value _
                        Then adoZielRecSet.Fields(1).Value = DateTime.Today
                    End If

                    adoZielRecSet.Update()
                End If

                ' Example: a 3-line file gives AnzRec 4, so the bar shows 25, 50 and 75 percent.
                If J > AnzRec Then J = AnzRec
                ProgressBar1.Value = CInt(J / AnzRec * 100)

                laFootAkt.Text = Str(J)

                ' Lets the stop button and the progress bar react during the loop.
                Application.DoEvents()
            End If

        End While
        'Informationen dialog
        AnzZiel = UBound(FehlerFld, 2)
        ' Lists every column whose text was cut, from entry 1, as column 0 is the placeholder.
        If AnzZiel > 0 Then
            Msg = "Datenfelder: max. Länge" & vbCrLf & _
                "Zeile: Feldinhalt"
            For Z = 1 To AnzZiel
                Msg = Msg & vbCrLf & vbCrLf & FehlerFld(0, Z) & ": " & _
                FehlerFld(1, Z) & vbCrLf & FehlerFld(2, Z)
            Next Z
            MessageBox.Show(Msg, "Zu lange Datenfeldinhalte wurden gekürzt", _
            MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        ' Only a real Kassenbuch run hands the collected entries on.
        If Not TEST And myTableName = "Kassenbuch" Then frmDatei_DatenImport.ReadKBRecords(kontoeinst)

        Record = StreamRecord("CLOSE")
        ProgressBar1.Visible = False


        ' The success image appears only when no error was handled and no stop was requested; the
        ' handler below sits after Exit Sub and is reached only through On Error GoTo 9.
        If StartPos < 0 And Not StoppGetRecords Then
            picAmpel.Image = imageSigns.Images.Item(2)

            Exit Sub


9:          Msg = "Import von Datensatz Nr.:" & J & vbCrLf & _
            "FeldTyp: " &
            DBFTypeConv("ADOType", "Klartext", CStr(adoZielRecSet.Fields(K).Type)) &
            vbCrLf & "Feldinhalt: " & R & vbCrLf &
            "nach Datenfeld: " & adoZielRecSet.Fields(K).Name
            ' Adds the runtime error text to the message that names the line, the column and the
            ' value.
            Msg = Msg & vbCrLf & vbCrLf & Err.Description
            Msg = Msg & vbCrLf & vbCrLf & _
            "Das Datenfeld bleibt leer oder erhält einen Standardwert."
            ' Cancel stops the import after the current line; OK goes on.
            If MessageBox.Show(Msg, "Fehler beim Datenimport", _
            MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = _
            DialogResult.Cancel Then StoppGetRecords = True
            ' Marks that an error occurred so the success image is not shown.
            StartPos = 1
            Resume Next
        End If

    End Sub

    ''' <summary>
    ''' Takes effect at the next loop test in ImportTextRecords, which sees the click because of
    ''' Application.DoEvents.
    ''' </summary>
    Private Sub btnStopGetRecords_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStopGetRecords.Click
        StoppGetRecords = True

    End Sub


    ''' <summary>
    ''' Lists the names of the saved parameter sets in table order, which ListAnalyse relies on when
    ''' it moves to a row by the combo index; with no rows the buttons are disabled and a
    ''' placeholder text is shown.
    ''' </summary>
    Private Sub ComboFill()
        '----------------------------------------------------------------------------------
        If adoImportRecSet.RecordCount = 0 Then
            comboListen.Enabled = False
            comboListen.Text = "Meine Parameter"
            btnParaDel.Enabled = False
            btnParaShow.Enabled = False
            btnParaRead.Enabled = False
            Exit Sub
        Else
            adoImportRecSet.MoveFirst()
            comboListen.Items.Clear()
            Do
                comboListen.Items.Add(adoImportRecSet.Fields(0).Value)
                adoImportRecSet.MoveNext()
            Loop Until adoImportRecSet.EOF
            btnParaDel.Enabled = True
            btnParaShow.Enabled = True
            btnParaRead.Enabled = True
            comboListen.Enabled = True
            comboListen.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Applies the parameter set selected in comboListen.
    ''' </summary>
    Private Sub btnParaRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnParaRead.Click
        '---------------------------------------------------------------------------------
        'Analyse-Ablaufsteuerung

        ListAnalyse(comboListen.SelectedIndex)
        MessageBox.Show("Eingelesen!", _
        "Gespeicherte Parameter", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Deletes every row whose name equals the combo text after a confirmation each; answering No
    ''' leaves the method without refreshing the list.
    ''' </summary>
    Private Sub btnParaDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnParaDel.Click
        '----------------------------------------------------------------------------------
        adoImportRecSet.MoveFirst()
        Do
            If adoImportRecSet.Fields(0).Value = comboListen.Text Then
                If MessageBox.Show("Wollen Sie die Parameter " & comboListen.Text & " wirklich löschen ?", _
                "Liste löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question) _
                = DialogResult.No Then Exit Sub
                adoImportRecSet.Delete(AffectEnum.adAffectCurrent)
            End If
            adoImportRecSet.MoveNext()
        Loop Until adoImportRecSet.EOF

        ComboFill()

    End Sub

    ''' <summary>
    ''' Shows the current settings in the text form ListSynthese builds for saving.
    ''' </summary>
    Private Sub btnParaShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnParaShow.Click
        '----------------------------------------------------------------------------------
        Dim frmAuswertungsdefinition As frmTextEditor
        frmAuswertungsdefinition = New frmTextEditor
        frmAuswertungsdefinition.Start(True, ListSynthese(), "")

    End Sub

    ''' <summary>
    ''' Overwrites every row whose name equals the combo text with the current settings; if none
    ''' matches, adds a new row under that name and refreshes the list.
    ''' </summary>
    Private Sub btnParaSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnParaSave.Click
        '----------------------------------------------------------------------------------
        Dim Vorhanden As Boolean

        If adoImportRecSet.RecordCount = 0 Then
            Vorhanden = False
        Else
            adoImportRecSet.MoveFirst()
            Do
                If adoImportRecSet.Fields(0).Value = comboListen.Text Then
                    adoImportRecSet.Fields(1).Value = ListSynthese()
                    adoImportRecSet.Update()
                    Vorhanden = True
                End If
                adoImportRecSet.MoveNext()
            Loop Until adoImportRecSet.EOF
        End If

        If Not Vorhanden Then
            adoImportRecSet.AddNew()
            adoImportRecSet.Fields(0).Value = comboListen.Text
            adoImportRecSet.Fields(1).Value = ListSynthese()
            adoImportRecSet.Update()
            ComboFill()
        End If

        MessageBox.Show("Gespeichert!", "Gespeicherte Parameter", _
        MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Reads the lines in the order ListSynthese writes them: encoding, read limit, separator code,
    ''' header flag, date format index, then one line per source field with its target after "nach",
    ''' up to "*EOF*".
    ''' </summary>
    Private Sub ListAnalyse(ByVal Index As Short)
        '-------------------------------------------------------------------------------------
        ' Datenfelder zuweisen

        Dim i, Pos As Short
        Dim Z As String
        Dim X As New clsListExtract

        ' The combo index is used as the row offset from the first row.
        adoImportRecSet.MoveFirst()
        adoImportRecSet.Move(Index)
        X.liste = adoImportRecSet.Fields(1).Value

        Z = X.GetNext
        Pos = InStr(Z, "=")

        Z = Trim(Mid(Z, Pos + 1))

        Select Case Z
            Case "ASCII"
                radASCII.Checked = True

            Case "DOS"
                radDOS.Checked = True

            Case "ANSI"
                radANSI.Checked = True

            Case "UTF8"
                radUTF8.Checked = True

        End Select

        Z = X.GetNext : texMaxDS.Text = Str(InValue(Z))

        Z = X.GetNext : laFldSep.Text = Str(InValue(Z))
        ' Takes the separator from the label text, so FldSep and the label agree.
        FldSep = laFldSep.Text

        If FldSep <> 0 Then radFiVari.Checked = True Else radFiFix.Checked = True

        ' Only the exact text "Feldnamen" turns the header option on; "Keine Feldnamen" turns it
        ' off.
        Z = X.GetNext : chFirstRecord.Checked = (Z = "Feldnamen")

        Z = X.GetNext : coboxDatForm.SelectedIndex = InValue(Z)

        i = 1
        Z = X.GetNext
        ' FieldLinks gets one entry per link line, at most 1000; on tab 2 it is then kept if long
        ' enough or extended.
        Do
            ReDim Preserve FieldLinks(i)
            Pos = InStr(Z, "nach")
            FieldLinks(i) = (InValue(Mid(Z, Pos + 4)))
            i = i + 1
            Z = X.GetNext
        Loop While Z <> "*EOF*" And i <= 1000

        ' Refreshes only the view of the step currently shown.
        Select Case tabSteps.SelectedIndex
            Case 0 'Orginal-Datensätze auflisten
                RecordsToSource()
            Case 1 'Datensätze in Felder aufteilen und auflisten
                FieldsToSource()
            Case 2
                DrawLines()
                MarkFields()
        End Select

        X = Nothing

    End Sub

    ''' <summary>
    ''' Builds the text stored in Importparameter: header lines, then one line per source field with
    ''' its first-record text padded with dots to 16 characters, " nach ", and the target number and
    ''' name or "-", ended by "*EOF*".
    ''' </summary>
    Private Function ListSynthese() As String
        '-------------------------------------------------------------------------------------
        'generiert aus den Einstellungen die Parameterliste

        Dim i As Short
        Dim j As Short
        Dim Liste As String

        'Dateikopf 
        Liste = "Codierung   = "
        If radASCII.Checked Then Liste = Liste & "ASCII"
        If radDOS.Checked Then Liste = Liste & "DOS"
        If radANSI.Checked Then Liste = Liste & "ANSI"
        If radUTF8.Checked Then Liste = Liste & "UTF8"
        Liste = Liste & vbCrLf
        Liste = Liste & "Lesegrenze  = " & texMaxDS.Text & vbCrLf
        Liste = Liste & "Feldtrenner =" & laFldSep.Text & vbCrLf
        If chFirstRecord.Checked Then
            Liste = Liste & "Feldnamen" & vbCrLf
        Else
            Liste = Liste & "Keine Feldnamen" & vbCrLf
        End If
        Liste = Liste & "Datumformat =" & Str(coboxDatForm.SelectedIndex) & vbCrLf

        'Feldzuordnung auflisten

        'Zuordnungen
        On Error GoTo 5
        ' An error while listing links, for example when FieldLinks was never sized, jumps to
        ' label 5; the list then still ends with "*EOF*".
        For i = 1 To UBound(FieldLinks)

            j = 16 - Len(dgridLeft.Item(1, i - 1).Value)
            If j < 0 Then j = 0
            Liste = Liste & Dec_Right(i, "##")
            Liste = Liste & ":" & dgridLeft.Item(1, i - 1).Value & StrDup(j, ".") & " nach "


            If FieldLinks(i) > 0 Then
                Liste = Liste & Dec_Right(FieldLinks(i), "##")
                Liste = Liste & ":" & adoZielRecSet.Fields(FieldLinks(i) - 1).Name & vbCrLf
            Else
                Liste = Liste & "-" & vbCrLf
            End If

        Next i
5:
        Liste = Liste & "*EOF*"

        Return Liste
    End Function

    ''' <summary>
    ''' Closing the form runs the Closed handler, which closes the ADO recordsets and connection.
    ''' </summary>
    Private Sub myCL_MyClick() Handles myCL.MyClick
        Me.Close()
    End Sub

End Class
