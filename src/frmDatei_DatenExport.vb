' Exports the selected data (members, groups, cash book, budget plan or chart of accounts) to a
' new or existing Access database, an Excel sheet, a separator-delimited text file or a tagged
' bank-statement text file. The OK button sends control to one export routine per format, and each
' one reads the source rows through OpenRecSetOrg and GetQueryOrg. Appending to an existing
' database takes two OK clicks. The first click opens the file in ConnTo and lists its tables.
' FieldsCheck then fills FPoint with the field mapping, and the next click copies rows through
' ExportToAccessOld. The form's width and the visibility of Label2 record which of these two steps
' is active.
Imports Microsoft.Office.Interop

Public Class frmDatei_DatenExport
    ''' <summary>
    ''' Connection to the target database. OldAccessDB or ExportToAccessNew opens it, it stays open
    ''' while the user picks a table, and only the Access export routines close it.
    ''' </summary>
    Dim ConnTo As New ADODB.Connection
    Dim RecSetTo As New ADODB.Recordset
    Dim RecSetOrg As New ADODB.Recordset
    ''' <summary>
    ''' Maps each target field index to the index of the matching source field, or -1 when that
    ''' field must not be copied. FieldsCheck fills it, and ExportToAccessOld reads it.
    ''' </summary>
    Dim FPoint() As Int16

    Private Sub frmExport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call SetHelpTopic(Me, "MenuDatei_DatenExportieren")
        Dim ToolTip1 As New ToolTip()
        ToolTip1.SetToolTip(Me.radDFormMDB, "Access-Format, Dateiendung: .ACCDB")
        ToolTip1.SetToolTip(Me.radDFormXLS, "Excel-Format, Dateiendung: .XLS")
        ToolTip1.SetToolTip(Me.radDFormTXT, "Text-Format, Dateiendung: .TXT/.CSV")
        ToolTip1.SetToolTip(Me.radDFormSWIFT, "SWIFT, Text-Format, Dateiendung: .TXT")

        laEncode.Text = GloEncoding.EncodingName
        laCSVChar.Text = GloCSVChar
        ' A tab separator would be invisible in the label, so its name is shown instead.
        If GloCSVChar = ControlChars.Tab Then
            laCSVChar.Text = "Tab"
        End If
        ' The groups source is offered only when the database kind string contains "G".
        radGR.Visible = (InStr(GloDatenbankart, "G") > 0)
        Call OptionGetLocation(Me, "")

        Call SetWidth(True)
        Call SetOpt()


    End Sub

    Private Sub Me_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Escape closes the form without saving its location, unlike the cancel button.
        If Asc(e.KeyChar) = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Creates a new database file with one table named after the chosen source. The table copies
    ''' the source columns' names, types and sizes, and then every source row is copied into it. For
    ''' the cash book, columns 6 and 7 hold member and group numbers. Those are written as text
    ''' through MitgliedPlusID and GruppePlusID, so both columns become 40-character text columns.
    ''' </summary>
    Private Sub ExportToAccessNew(ByVal FName As String)
        Dim MyCat As New ADOX.Catalog()
        Dim MyTab As ADOX.Table
        Dim i As Short
        Dim MyCol As ADOX.Column
        Dim k, b, RSAnz As Short
        Dim dSize As Integer


        Call OpenRecSetOrg()

        i = RecSetOrg.Fields.Count

        'Create database
        MyCat.Create("Provider=Microsoft.Jet.OLEDB.4.0;" & _
            "Data Source = " & FName)

        MyTab = New ADOX.Table
        If radDB.Checked Then
            MyTab.Name = "Mitglieder"
        End If
        If radGR.Checked Then
            MyTab.Name = "Gruppen"
        End If
        If radKB.Checked Then
            MyTab.Name = "Kassenbuch"
        End If
        If radHP.Checked Then
            MyTab.Name = "Haushaltsplan"
        End If
        If radKO.Checked Then
            MyTab.Name = "Kontenplan"
        End If


        For k = 0 To i - 1
            MyCol = New ADOX.Column
            MyCol.Name = RecSetOrg.Fields(k).Name
            MyCol.ParentCatalog = MyCat
            MyCol.Type = RecSetOrg.Fields(k).Type
            ' A defined size of 0 would give an unusable text column, so 16 is used instead.
            If (RecSetOrg.Fields(k).DefinedSize = 0) Then
                dSize = 16
            Else
                dSize = RecSetOrg.Fields(k).DefinedSize
            End If
            MyCol.DefinedSize = dSize
            If radKB.Checked Then
                If (k = 6) Then
                    MyCol.Type = ADOX.DataTypeEnum.adVarWChar
                    MyCol.DefinedSize = 40
                End If
                If (k = 7) Then
                    MyCol.Type = ADOX.DataTypeEnum.adVarWChar
                    MyCol.DefinedSize = 40
                End If
            End If

            ' All columns allow nulls so that empty source values can be copied, except boolean
            ' columns, which are set to not nullable.
            MyCol.Properties("Nullable").Value = True
            If MyCol.Type = ADOX.DataTypeEnum.adBoolean Then
                MyCol.Properties("Nullable").Value = False
            End If
            MyTab.Columns.Append(MyCol, ADOX.DataTypeEnum.adVarWChar, 0)
        Next k

        MyCat.Tables.Append(MyTab)

        Call DBOpenMyADODBConn(ConnTo, FName)

        'File-Open
        Call DBOpenADODBRecordSet(False, ConnTo, RecSetTo, "SELECT * FROM " & MyTab.Name, False)

        ' The recordset is moved to the end and back before RecordCount is read, so the count
        ' covers all rows before the loop runs.
        RecSetOrg.MoveLast()
        RecSetOrg.MoveFirst()

        RSAnz = RecSetOrg.RecordCount

        For k = 0 To RSAnz - 1
            RecSetTo.AddNew()
            ' Target and source fields line up by index because the table was built column by
            ' column from the same source recordset.
            For b = 0 To RecSetTo.Fields.Count - 1
                If radKB.Checked Then
                    If ((b = 6) Or (b = 7)) Then
                        ' A null member or group reference is not converted, so that target field
                        ' stays empty.
                        If ((b = 6) And (RecSetOrg.Fields(6).Value IsNot DBNull.Value)) Then
                            RecSetTo.Fields(b).Value = MitgliedPlusID(RecSetOrg.Fields(b).Value, False)
                        End If

                        If ((b = 7) And (RecSetOrg.Fields(7).Value IsNot DBNull.Value)) Then
                            RecSetTo.Fields(b).Value = GruppePlusID(RecSetOrg.Fields(b).Value, False)
                        End If
                    Else
                        RecSetTo.Fields(b).Value = RecSetOrg.Fields(b).Value
                    End If
                Else
                    RecSetTo.Fields(b).Value = RecSetOrg.Fields(b).Value
                End If
            Next b
            RecSetTo.Update()
            RecSetOrg.MoveNext()
            ' Progress is a percentage of the rows copied so far. For example, row k = 5 of 20
            ' sets the bar to 25.
            ProgressBar1.Value = k / RSAnz * 100
        Next k
        RecSetOrg.Close()
        RecSetTo.Close()
        ConnTo.Close()
        ProgressBar1.Value = 0
    End Sub

    ''' <summary>
    ''' Appends the source rows to the table selected in ListBox1 of an existing database. It needs
    ''' FPoint from an earlier FieldsCheck and the open ConnTo from OldAccessDB. It closes both
    ''' recordsets and the connection, then collapses the form back to its short layout.
    ''' </summary>
    Private Sub ExportToAccessOld()
        Dim FeldOrgPoint As Short
        Dim i, k, RSAnzOrg, FNr As Short

        Call OpenRecSetOrg()
        Call OpenRecsetTo()

        RSAnzOrg = RecSetOrg.RecordCount
        FNr = RecSetTo.Fields.Count

        Dim StrTxt As String
        Dim StrLen As Int32

        Dim CountMG As Boolean

        Dim MGNr, GMNrMax As Int32

        ' An integer first target column is treated as a member number that has to stay unique.
        ' Otherwise the first column just gets a running count starting at 1.
        CountMG = (RecSetTo.Fields(0).Type = ADODB.DataTypeEnum.adInteger)
        If CountMG Then
            GMNrMax = GetNextGMNr(ConnTo, False)
        Else
            GMNrMax = 1
        End If

        For k = 1 To RSAnzOrg

            If CountMG Then
                MGNr = RecSetOrg.Fields(0).Value
                'hier einfügen, dass die NR nicht exsitiert
                If Not RecSetTo.BOF Then RecSetTo.MoveFirst()
                ' The source number is kept unless it already exists in the target. For example,
                ' if number 12 exists and GetNextGMNr returned 50, this row gets 50 and the next
                ' clash gets 51.
                RecSetTo.Find("MNr = " & CStr(MGNr))
                If Not RecSetTo.EOF Then
                    MGNr = GMNrMax
                    GMNrMax = GMNrMax + 1
                End If
            Else
                MGNr = GMNrMax
                GMNrMax = GMNrMax + 1
            End If

            RecSetTo.AddNew()

            RecSetTo.Fields(0).Value = MGNr

            ' With member numbers, mapping starts after column 0, which was just set. Otherwise
            ' column 0 can still be overwritten by its mapped source value.
            If CountMG Then
                FeldOrgPoint = 1
            Else
                FeldOrgPoint = 0
            End If

            For i = FeldOrgPoint To FNr - 1
                FeldOrgPoint = FPoint(i)

                If FeldOrgPoint >= 0 Then
                    ' Text is cut to the target field's size, with 16 used for size 0. An empty
                    ' string is not written, so the target field keeps its default.
                    If (RecSetTo.Fields(i).Type = ADODB.DataTypeEnum.adVarWChar) Then
                        StrTxt = "" & RecSetOrg.Fields(FeldOrgPoint).Value
                        If RecSetTo.Fields(i).DefinedSize = 0 Then
                            StrLen = 16
                        Else
                            StrLen = RecSetTo.Fields(i).DefinedSize
                        End If
                        If StrTxt <> "" Then RecSetTo.Fields(i).Value = Strings.Left(StrTxt, StrLen)
                    Else
                        RecSetTo.Fields(i).Value = RecSetOrg.Fields(FeldOrgPoint).Value
                    End If
                End If
            Next i


            RecSetTo.Update()
            RecSetOrg.MoveNext()
            ProgressBar1.Value = k / RSAnzOrg * 100
        Next k

        ProgressBar1.Value = 0

        RecSetOrg.Close()
        RecSetTo.Close()
        ConnTo.Close()
        SetWidth(True)
    End Sub

    ''' <summary>
    ''' Compares the fields of the selected target table with the source fields by name, type and
    ''' size. It shows one grid row per target field and builds FPoint. Only fields that match by
    ''' both name and type get a source index; every other field keeps -1 and is skipped during the
    ''' append.
    ''' </summary>
    Private Sub FieldsCheck()
        Dim i, k, RSAnzOrg, FNr, RSAnzTo, cZeile, c As Int16
        Dim FName(3) As String
        Dim SaveFieldSize As Integer


        'Feldschema prüfen
        Call OpenRecSetOrg()
        Call OpenRecsetTo()

        RSAnzOrg = RecSetOrg.Fields.Count
        RSAnzTo = RecSetTo.Fields.Count
        Label1.Visible = True
        laHinweis.Visible = True
        dgridFields.Visible = True
        Call SetColWidth()

        ' The array is sized with one spare entry, because ReDim takes an upper bound rather than
        ' a count.
        ReDim FPoint(RSAnzTo)
        dgridFields.Rows.Clear()

        For i = 0 To RSAnzTo - 1
            FName(0) = RecSetTo.Fields(i).Name
            FName(1) = "fehlt!"
            FName(2) = ""
            FName(3) = ""
            FPoint(i) = -1

            For k = 0 To RSAnzOrg - 1
                ' Source names are compared without anything after their first dot and without
                ' regard to case, and the first match ends the inner search.
                If UCase(RecSetTo.Fields(i).Name) = UCase(FldNameOnly(RecSetOrg.Fields(k).Name)) Then
                    FName(1) = "i.O."

                    If RecSetOrg.Fields(k).Type = RecSetTo.Fields(i).Type Then
                        FName(2) = "i.O."
                        FPoint(i) = k
                    Else
                        FName(2) = "falsch"
                    End If
                    'hier lange Kassenbuchposition einbauen
                    If (radKB.Checked And (k = 6)) Then
                        If (RecSetOrg.Fields(k).Type = ADODB.DataTypeEnum.adInteger) And (RecSetTo.Fields(i).Type = ADODB.DataTypeEnum.adVarWChar) Then
                            FName(2) = "i.O."
                        End If
                    End If

                    If RecSetOrg.Fields(k).DefinedSize = 0 Then
                        SaveFieldSize = 16
                    Else
                        SaveFieldSize = RecSetOrg.Fields(k).DefinedSize
                    End If

                    ' The size counts as fine when the source size fits in the target size, with
                    ' 16 used for a source size of 0.
                    If SaveFieldSize <= RecSetTo.Fields(i).DefinedSize Then
                        FName(3) = "i.O."
                    Else
                        FName(3) = "zu kurz"
                    End If


                    If (radKB.Checked And (k = 6)) Then
                        FName(3) = "i.O."
                    End If

                    Exit For
                End If
            Next k

            dgridFields.Rows.Add(FName)
        Next i

        'Anzeige färben
        For cZeile = 0 To dgridFields.Rows.Count - 1
            ' Only the three status columns are coloured: "i.O." is shown in black and any other
            ' value in red. Column 0 holds the target field name.
            For c = 1 To 3
                If (dgridFields.Item(c, cZeile).Value = "i.O.") Then
                    dgridFields.Item(c, cZeile).Style.ForeColor = Color.Black
                Else
                    dgridFields.Item(c, cZeile).Style.ForeColor = Color.Red
                End If
            Next

        Next cZeile

        RecSetOrg.Close()
        RecSetTo.Close()
        laHinweis.Visible = True

    End Sub

    ''' <summary>
    ''' Picking another table of the target database re-runs the field check, which rebuilds FPoint
    ''' for that table.
    ''' </summary>
    Private Sub ListBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.Click
        Call FieldsCheck()

    End Sub

    ''' <summary>
    ''' True collapses the form to the options group and hides the table list and field grid. False
    ''' widens it to 800 pixels and makes it resizable so the grid fits.
    ''' </summary>
    Private Sub SetWidth(ByVal Kurz As Boolean)
        If Kurz Then
            Me.Width = groupU.Width + 20
            Label2.Visible = False
            ListBox1.Visible = False
            laHinweis.Visible = False
            Label1.Visible = False
            dgridFields.Visible = False
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Else
            Me.Width = 800
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        End If
    End Sub

    ''' <summary>
    ''' Tells the shared query selection which table the export reads. The budget plan and chart of
    ''' accounts are built from their own export tables, so they get an empty name.
    ''' </summary>
    Private Sub SetOpt()
        If radKB.Checked Then
            MyQSelection.MyTable = "Kassenbuch"
        End If
        If radDB.Checked Then
            MyQSelection.MyTable = "Mitglieder"
        End If
        If radGR.Checked Then
            MyQSelection.MyTable = "Gruppen"
        End If
        If radHP.Checked Or radKO.Checked Then
            MyQSelection.MyTable = ""
        End If

        ' The two-column income/expense option applies only to the Excel export of the cash book.
        ' The bank-statement format applies only to the cash book, whose Konto, Datum and Betrag
        ' fields it reads.
        ch2Spalt.Visible = radDFormXLS.Checked And radKB.Checked()
        radDFormSWIFT.Enabled = radKB.Checked
    End Sub

    Private Sub ExportToAccess()
        ' A visible Label2 means a target table is already listed, so this click runs the append
        ' instead of opening the file dialog again.
        If Label2.Visible Then
            Call ExportToAccessOld()
            Exit Sub
        End If

        If radNew.Checked Then
            SaveFileDialog1.CheckFileExists = False
            SaveFileDialog1.OverwritePrompt = True
            SaveFileDialog1.Title = "Daten in neue Datenbank exportieren"
        Else
            ' Adding to a database requires an existing file. A new database overwrites its file
            ' after the prompt.
            SaveFileDialog1.CheckFileExists = True
            SaveFileDialog1.OverwritePrompt = False
            SaveFileDialog1.Title = "Daten einer vorhandenen Datenbank hinzufügen"
        End If

        SaveFileDialog1.Filter = "Access 2007(*.accdb)|*.accdb|Access (*.mdb)|*.mdb"
        SaveFileDialog1.InitialDirectory = PathName(GloDBLocalOrServer)

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If radNew.Checked Then
                Me.SetWidth(True)
            Else
                Me.SetWidth(False)
            End If

            If radNew.Checked Then
                ' Any existing file is deleted first because creating the catalog needs a path
                ' with no file on it.
                If (Dir(SaveFileDialog1.FileName) <> "") Then Kill(SaveFileDialog1.FileName)
                Call Me.ExportToAccessNew(SaveFileDialog1.FileName)

            Else
                ' Opens the chosen database and lists its tables, and shows the list, labels and
                ' grid for the second step.
                Call OldAccessDB(SaveFileDialog1.FileName)
                Label1.Visible = True
                Label2.Visible = True
                ListBox1.Visible = True

            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the existing database in ConnTo, lists its tables of type TABLE and preselects one so
    ''' that FieldsCheck can run right away.
    ''' </summary>
    Private Sub OldAccessDB(ByVal FName As String)
        '1. Aufruf / MDB laden

        Call DBOpenMyADODBConn(ConnTo, FName)

        Dim MyTab As New ADOX.Table
        Dim MyCat As New ADOX.Catalog
        MyCat.ActiveConnection = ConnTo

        ListBox1.Items.Clear()
        For Each MyTab In MyCat.Tables
            If MyTab.Type.ToString = "TABLE" Then ListBox1.Items.Add(MyTab.Name)
            ' The first catalog entry whose name starts with "Mitglieder" is selected, as the item
            ' just added at the end of the list, and checked. Later matches are ignored once
            ' something is selected.
            If ListBox1.SelectedIndex < 0 Then
                If Strings.Left(MyTab.Name, 10) = "Mitglieder" Then
                    ListBox1.SelectedIndex = ListBox1.Items.Count - 1
                    FieldsCheck()
                End If
            End If
        Next MyTab

        ' When there is no Mitglieder table and only one table is listed, that table is selected
        ' automatically.
        If ListBox1.SelectedIndex < 0 And ListBox1.Items.Count = 1 Then
            ListBox1.SelectedIndex = 0
            FieldsCheck()
        End If

    End Sub

    ''' <summary>
    ''' Sends the source query to a worksheet named after the chosen source. Any error after On
    ''' Error, including one while starting Excel, jumps to L0 and is reported as Excel failing to
    ''' open.
    ''' </summary>
    Private Sub ExportToExcel()
        Dim OutName As String = "Mitglieder"

        If radGR.Checked Then
            OutName = "Gruppen"
        End If

        Dim xlBook As Excel.Worksheet = Nothing

        On Error GoTo L0
        If StartExcelFailed(xlBook) Then Exit Sub

        If radKB.Checked Then
            OutName = "Kassenbuch"
            ' The name suffix marks the two-column income/expense layout of the cash book.
            If ch2Spalt.Checked Then OutName = OutName & " E-A"
        End If
        If radHP.Checked Then
            ' The budget plan and chart of accounts are recalculated into their export tables
            ' before the query reads them.
            Call Berechnen_Plan(True, 0)
            OutName = "Haushaltsplan"
        End If
        If radKO.Checked Then
            Call Berechnen_Konten(True, 0)
            OutName = "Kontenplan"
        End If


        Call ExportQueryToExcelSheet(GetQueryOrg(), xlBook, OutName)

        xlBook = Nothing

        Exit Sub
L0:
        MessageBox.Show("Excel lässt sich nicht öffnen.", _
            "Export nach Excel", MessageBoxButtons.OK, _
            MessageBoxIcon.Error)
        xlBook = Nothing

    End Sub

    ''' <summary>
    ''' Asks for a text file name and returns it, or returns an empty string when the user cancels.
    ''' In new mode an existing file is deleted so that a writer opened for appending starts with an
    ''' empty file.
    ''' </summary>
    Private Function SaveTextFileDialog() As String
        SaveTextFileDialog = ""

        If radNew.Checked Then
            SaveFileDialog1.CheckFileExists = False
            SaveFileDialog1.OverwritePrompt = True
            SaveFileDialog1.Title = "Daten in neue Datei exportieren"
        Else
            SaveFileDialog1.CheckFileExists = True
            SaveFileDialog1.OverwritePrompt = False
            SaveFileDialog1.Title = "Daten einer vorhandenen Datei hinzufügen"
        End If

        SaveFileDialog1.Filter = "Text (*.txt)|*.TXT|CSV (*.csv)|*.CSV|Alle Dateien|*.*"
        SaveFileDialog1.InitialDirectory = PathName(GloDBLocalOrServer)

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SaveTextFileDialog = SaveFileDialog1.FileName

            If radNew.Checked Then
                If (Dir(SaveTextFileDialog) <> "") Then Kill(SaveTextFileDialog)
            End If
        End If
    End Function

    ''' <summary>
    ''' Builds the whole export in memory: a header line of field names, then one line per row with
    ''' fields joined by the chosen separator and ended by CrLf. The text is shown in the text
    ''' editor and saved on request. For example, the fields A and B with ";" give the line "A;B"
    ''' and then CrLf.
    ''' </summary>
    Private Sub ExportToText()
        Dim i, k, RSAnz, FNr As Short
        Dim StrAlles, StrTxt As String
        Dim Abbruch As Boolean = False

        StrAlles = ""
        Call OpenRecSetOrg()
        RecSetOrg.MoveLast()
        RecSetOrg.MoveFirst()
        RSAnz = RecSetOrg.RecordCount
        FNr = RecSetOrg.Fields.Count


        For k = 0 To FNr - 1
            If (k < (FNr - 1)) Then
                StrAlles = StrAlles & FldNameOnly(RecSetOrg.Fields(k).Name) & GloCSVChar
            Else
                StrAlles = StrAlles & FldNameOnly(RecSetOrg.Fields(k).Name) & ControlChars.CrLf
            End If
        Next k

        For i = 1 To RSAnz
            For k = 0 To FNr - 1
                StrTxt = ""
                If (radKB.Checked And (k = 6)) Then
                    ' The cash book's member number in column 6 is replaced with MitgliedPlusID
                    ' text. A null value becomes "" and Val turns that into 0.
                    StrTxt = MitgliedPlusID(CInt(Val("" & RecSetOrg.Fields(k).Value)), False)
                Else
                    If (RecSetOrg.Fields(k).Type = ADODB.DataTypeEnum.adVarWChar) And (Not RecSetOrg.Fields(k).Value Is DBNull.Value) Then
                        ' A text value that contains the separator would split into extra columns,
                        ' so the user is warned. Cancel ends the inner loop, and Abbruch ends the
                        ' row loop after the partial line has been added.
                        If InStr(RecSetOrg.Fields(k).Value, GloCSVChar) > 0 Then
                            If MessageBox.Show("Das Feldtrennzeichen kommt in diesem Feld vor:" & ControlChars.Cr & ControlChars.Cr & RecSetOrg.Fields(k).Value & ControlChars.Cr & ControlChars.Cr & "Sie sollten ein anderes Trennzeichen verwenden.", "Daten exportieren", _
                       MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
                                Abbruch = True
                                Exit For
                            End If
                        End If
                    End If
                    StrTxt = StrTxt & RecSetOrg.Fields(k).Value
                End If

                If (k < (FNr - 1)) Then
                    StrTxt = StrTxt & GloCSVChar
                Else
                    ' The last field has its line breaks removed by StripCrLf so that each record
                    ' stays on one line.
                    StrTxt = StripCrLf(StrTxt) & ControlChars.CrLf
                End If
                StrAlles = StrAlles & StrTxt
            Next k
            If Abbruch Then Exit For
            RecSetOrg.MoveNext()
            ProgressBar1.Value = i / RSAnz * 100
        Next

        RecSetOrg.Close()
        ProgressBar1.Value = 0

        'Textanzeige
        Dim frmTxt As New frmTextEditor
        frmTxt.Start(False, StrAlles, "")
        If MessageBox.Show("Daten speichern?", "Serienbriefdatei", _
       MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Dim cName As String = ""

            SaveFileDialog1.Title = "Textdatei als Steuerdatei für Serienbriefe"
            SaveFileDialog1.Filter = "Serienbriefdatei (*.TXT)|*.TXT"
            SaveFileDialog1.InitialDirectory = PathName(GloDBLocalOrServer)

            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                cName = SaveFileDialog1.FileName
            End If

            If cName <> "" Then
                ' The file is always overwritten (append False) using the configured encoding,
                ' whatever the new/add choice is.
                Dim objWriter As New System.IO.StreamWriter(cName, False, GloEncoding)
                objWriter.Write(StrAlles)
                objWriter.Close()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes each cash-book row as a block of tagged lines. ":20:" is a fixed reference, ":25:"
    ''' holds the account number and bank code, ":61:" the date, direction and amount, and ":86:"
    ''' the position and purpose. When the file already exists in add mode, the blocks are appended
    ''' to it.
    ''' </summary>
    Private Sub ExportToSWIFT()
        Dim i, k, RSAnz As Short
        Dim StrAlles, StrTxt, SText As String
        StrAlles = SaveTextFileDialog()
        Dim val As Decimal

        If StrAlles <> "" Then
            Dim GegKontoRec As New ADODB.Recordset
            Call DBOpenADODBRecordSet(True, GloADOConn, GegKontoRec, "SELECT * FROM [Position]", False)

            ' The second argument appends in add mode. In new mode, SaveTextFileDialog has already
            ' removed the old file.
            Dim objWriter As New System.IO.StreamWriter(StrAlles, Not radNew.Checked, GloEncoding)
            Try
                Call OpenRecSetOrg()
                RecSetOrg.MoveLast()
                RecSetOrg.MoveFirst()
                RSAnz = RecSetOrg.RecordCount

                For k = 1 To RSAnz
                    'StarterFeld

                    StrTxt = vbCrLf & ":20:" & "CyviVan"

                    Dim TestGegKontoRec As New ADODB.Recordset

                    ' The account row is found by its name, with single quotes doubled so the name
                    ' cannot end the SQL literal.
                    Call DBOpenADODBRecordSet(True, GloADOConn, TestGegKontoRec, "SELECT * FROM Konto WHERE NameI='" & Replace("" & RecSetOrg.Fields("Konto").Value, "'", "''") & "'", False)

                    StrTxt = StrTxt & vbCrLf & ":25:"

                    ' When the account number or bank code is missing, the user is told, and the
                    ' loop ends whether OK or Cancel is pressed. This block is not written.
                    If (TestGegKontoRec.Fields(2).Value Is DBNull.Value) Or (TestGegKontoRec.Fields(3).Value Is DBNull.Value) Then

                        If MessageBox.Show("Es fehlen Kontonummer und Bankleitzahl", "Konto: " & RecSetOrg.Fields("Konto").Value, MessageBoxButtons.OKCancel, MessageBoxIcon.Error) = Windows.Forms.DialogResult.Cancel Then Exit For
                        StrTxt = StrTxt & "unbekannt"
                        TestGegKontoRec.Close()
                        Exit For
                    End If

                    StrTxt = StrTxt & TestGegKontoRec.Fields(2).Value & "/" & TestGegKontoRec.Fields(3).Value


                    TestGegKontoRec.Close()

                    SText = RecSetOrg.Fields("Datum").Value
                    ' The date is written as a two-digit year, month and day, each padded to two
                    ' digits. Str gives a leading space, so Right takes only the last two year
                    ' digits.
                    StrTxt = StrTxt & vbCrLf & ":61:" & Strings.Right(Str(Year(SText)), 2) & Format(Month(SText), "0#") & Format(Microsoft.VisualBasic.Day(SText), "0#")

                    val = CDec(RecSetOrg.Fields("Betrag").Value)

                    ' Negative amounts are marked D and all others C.
                    If (val < 0) Then
                        StrTxt = StrTxt & "D" 'bereits Ausgabe
                    Else
                        StrTxt = StrTxt & "C" 'bereits Einnahme
                    End If

                    ' The absolute value is written with two decimals and a comma decimal mark.
                    ' For example, -12.5 becomes D, then "R12,50N".
                    SText = Format(Math.Abs(val), "#0.00")
                    SText = SText.Replace(".", ",")

                    StrTxt = StrTxt & "R" & SText & "N"

                    StrTxt = StrTxt & vbCrLf & ":86:999?" & RecSetOrg.Fields("Position").Value & "?" & RecSetOrg.Fields("Verwendungszweck").Value & vbCrLf

                    objWriter.Write(StrTxt)

                    RecSetOrg.MoveNext()
                    ProgressBar1.Value = k / RSAnz * 100
                Next

                GegKontoRec.Close()

                RecSetOrg.Close()
                ProgressBar1.Value = 0

            Finally
                ' The writer is closed even when an error is raised, so the file is not left open.
                objWriter.Close()
            End Try


        End If

    End Sub

    Private Sub radSource_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles radGR.Click, radHP.Click, radKB.Click, radDB.Click, radKO.Click
        ' Changing the source collapses the form, which drops any target table listed earlier, and
        ' updates the query table and format options.
        Call SetWidth(True)
        Call SetOpt()

    End Sub

    Private Sub radDForms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radDFormXLS.Click, radDFormTXT.Click, radDFormSWIFT.Click, radDFormMDB.Click
        ' The encoding and separator labels, which come from the global settings, are shown only
        ' for the text format.
        If radDFormTXT.Checked Then
            radDFormTXT.BackColor = Color.Yellow
            laEncode.Visible = True
        Else
            radDFormTXT.BackColor = SystemColors.Control
            laEncode.Visible = False
        End If
        laCodierung.Visible = laEncode.Visible
        laCSVChar.Visible = laEncode.Visible
        laCSVCharacter.Visible = laEncode.Visible
        laEinstellung.Visible = laEncode.Visible


        ' Each format button swaps between two images for its checked and unchecked state.
        If radDFormMDB.Checked Then
            radDFormMDB.ImageIndex = 1
        Else
            radDFormMDB.ImageIndex = 0
        End If

        If radDFormXLS.Checked Then
            radDFormXLS.ImageIndex = 3
        Else
            radDFormXLS.ImageIndex = 2
        End If

        If radDFormSWIFT.Checked Then
            radDFormSWIFT.ImageIndex = 5
        Else
            radDFormSWIFT.ImageIndex = 4
        End If

        ch2Spalt.Visible = radDFormXLS.Checked And radKB.Checked

        ' The Excel export has no new/add choice, so both options are disabled for it.
        radNew.Enabled = Not radDFormXLS.Checked
        radAdd.Enabled = radNew.Enabled
    End Sub

    Private Sub btnAbbr_MyClick() Handles btnAbbr.MyClick
        Call OptionPutLocation(Me, "")
        Me.Close()
    End Sub

    Private Sub btnOK_MyClick() Handles btnOK.MyClick
        ' Exactly one format radio button is checked, so only one export runs per click.
        If radDFormMDB.Checked Then Call ExportToAccess()
        If radDFormXLS.Checked Then Call ExportToExcel()
        If radDFormTXT.Checked Then Call ExportToText()
        If radDFormSWIFT.Checked Then Call ExportToSWIFT()
    End Sub

    Private Sub OpenRecSetOrg()
        ' The source query has its reference date filled in by QueryReplaceRefdate before it is
        ' opened.
        Call DBOpenADODBRecordSet(True, GloADOConn, RecSetOrg, QueryReplaceRefdate(GetQueryOrg), False)
    End Sub

    ''' <summary>
    ''' Returns the query for the checked source, or an empty string when none is checked. The
    ''' budget plan and chart of accounts are recalculated into their export tables on every call.
    ''' </summary>
    Private Function GetQueryOrg() As String
        Dim HQuery As String = ""
        ' Tax-aware cash-book queries are used whenever the KB_Steuer option has any value.
        Dim AuswertungMitSteuer As Boolean = OptionGet("KB_Steuer") <> ""

        If radKB.Checked Then HQuery = GetKBSelectedQuery(MyQSelection.MyRefValue, AuswertungMitSteuer)
        If radHP.Checked Then
            Call Berechnen_Plan(True, 0)
            HQuery = "SELECT * FROM HaushaltsplanExport"
        End If
        If radKO.Checked Then
            Call Berechnen_Konten(True, 0)
            HQuery = "SELECT * FROM KontenplanExport"
        End If

        If radDB.Checked Then HQuery = GetMGSelectedQuery(MyQSelection.MyRefValue, True, "Mitglieder")
        If radGR.Checked Then HQuery = GetMGSelectedQuery(MyQSelection.MyRefValue, True, "Gruppen")

        Return HQuery
    End Function

    Private Sub OpenRecsetTo()
        ' Needs a selected item in ListBox1. The table name is put in brackets so that names with
        ' spaces still work.
        Call DBOpenADODBRecordSet(False, ConnTo, RecSetTo, "SELECT * FROM [" & ListBox1.Items(ListBox1.SelectedIndex) & "]", False)
    End Sub

    ''' <summary>
    ''' Returns the part before the first dot, or the whole name when it has no dot. For example,
    ''' "Ort.x" gives "Ort".
    ''' </summary>
    Private Function FldNameOnly(ByVal FldName As String) As String
        Dim i As Integer

        i = InStr(FldName, ".")
        If i = 0 Then
            FldNameOnly = FldName
        Else
            FldNameOnly = Strings.Left(FldName, i - 1)
        End If
    End Function

    Private Sub SetColWidth()
        Dim w As Int32
        If dgridFields.ColumnCount = 4 Then
            ' The grid width minus 25 pixels is split into six parts: the name column gets three
            ' parts and each status column gets one. For example, a width of 625 gives 300, 100,
            ' 100 and 100.
            w = (dgridFields.Width - 25) / 6
            dgridFields.Columns(0).Width = w * 3
            dgridFields.Columns(1).Width = w
            dgridFields.Columns(2).Width = w
            dgridFields.Columns(3).Width = w
        End If
    End Sub

    Private Sub dgridFields_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgridFields.Resize
        Call SetColWidth()
    End Sub
End Class
