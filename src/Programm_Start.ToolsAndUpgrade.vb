' Part of the main MDI form that handles four groups of menu and toolbar actions. It arranges
' child windows and opens record grids for tables named in a menu. It sends toolbar clicks on to
' the routines behind them and shows or hides the toolbar's right-hand part. It also switches
' whole menu groups on or off through one flag. Finally it upgrades a database:
' MitgliederTabelleTo905 asks through DatenbankUmstellen (which closes the database if the user
' declines) and then rebuilds the Mitglieder table. AustauschAbfragen and AustauschListen apply
' one list of text replacements to stored queries and to the Listen table.
Imports System.Runtime.InteropServices
Imports System.Data.OleDb

Partial Public Class Programm_Start
    Inherits Form

#Region "Fenster nebeneinander"

    Private Sub FensterMenu_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles FensterMenu.DropDownItemClicked
        ' The open drop-down is pushed behind other windows before the chosen action runs.
        FensterMenu.DropDown.SendToBack()

        ' The clicked item's Name picks the layout; an item with any other name does nothing.
        Select Case e.ClickedItem.Name
            Case "FensterFreeMenu"
                Fenster()

            Case "FensterHorizontalMenu"
                LayoutMdi(MdiLayout.TileHorizontal)

            Case "FensterVerticalMenu"
                LayoutMdi(MdiLayout.TileVertical)

            Case "FensterCascadeMenu"
                LayoutMdi(MdiLayout.Cascade)

        End Select
    End Sub

#End Region

#Region "Externe Tabellen offen"

    Private Sub ExterneTabellen_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ExterneTabellenMenu.DropDownItemClicked
        ExterneTabellenMenu.DropDown.SendToBack()

        ' Only the first character of the item text decides the action: "#" marks a table of the
        ' active database, "E" opens the external database window, and every other entry is
        ' ignored.
        Select Case Strings.Left(e.ClickedItem.Text, 1)
            Case "#" 'Aktive Access SQL Datenbank
                Dim frm_Records As New frm_RecordsGrid
                Dim tablename As String
                Dim pos As Short

                tablename = e.ClickedItem.Text
                ' Everything before the space before the first "(" is passed on as the table name,
                ' including the leading "#"; text without "(" is passed whole.
                pos = InStr(tablename, "(")
                If pos > 0 Then
                    ' Cutting at pos - 2 drops both the "(" and the character before it, e.g.
                    ' "#Kunden (12)" has "(" at 9 and yields "#Kunden". A "(" at position 2 would
                    ' leave an empty name.
                    tablename = Strings.Left(tablename, pos - 2)
                End If
                frm_Records.MyGridRecord.MyTableName = tablename
                frm_Records.Show()

            Case "E" 'Externe Datenbank
                Dim Datenbank As New frmEX_Tables
                Datenbank.Show()

        End Select

    End Sub

#End Region

#Region "DropDown Menue ToolBar - neu"

    ''' <summary>
    ''' Each case calls one routine and leaves at once; a name with no case does nothing. The member
    ''' routines receive the table name "Mitglieder", and the log book routine receives "Logbuch".
    ''' </summary>
    Private Sub Tools_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles Tools.ItemClicked
        Select Case e.ClickedItem.Name

            Case "ToolDAOpen"
                DBaseFileDialog(False)
                Exit Sub

            Case "ToolDAClose"
                CloseDBase()
                Exit Sub

            Case "ToolDAExport"
                ExportDBase()
                Exit Sub

            Case "ToolDADruckL"
                DruckListen()
                Exit Sub

            Case "ToolDADruckK"
                DruckKassenbuch()
                Exit Sub

            Case "ToolDAEMail"
                MailSenden()
                Exit Sub

            Case "ToolDAProgEnd"
                Programmende()
                Exit Sub

            Case "ToolKBTabelle"
                KBTabelle()
                Exit Sub

            Case "ToolKBMaske"
                KBMaske()
                Exit Sub

            Case "ToolKBQuery"
                KBQuery()
                Exit Sub

            Case "ToolKBKonten"
                KontenShow()
                Exit Sub

            Case "ToolKBPositionen"
                PositionenShow()
                Exit Sub

            Case "ToolKBMonate"
                MonateShow()
                Exit Sub

            Case "ToolKBücher"
                KBSelect()
                Exit Sub

            Case "ToolSTInfo"
                Statistik1()
                Exit Sub

            Case "ToolSTInfo2"
                Statistik2()
                Exit Sub

            Case "ToolSTInfo3"
                Statistik3()
                Exit Sub

            Case "ToolKBInfo"
                Statistik4()
                Exit Sub

            Case "ToolMGTabelle"
                DBTabelle("Mitglieder")
                Exit Sub

            Case "ToolMGMaske"
                DBMaske("Mitglieder")
                Exit Sub

            Case "ToolMGNamSuch"
                DBNamSuch("Mitglieder")
                Exit Sub

            Case "ToolMGQuery"
                MGQueryStart("Mitglieder")
                Exit Sub

            Case "ToolMGSepa"
                SEPALastschrift()
                Exit Sub

            Case "ToolMGLogbuch"
                Logbuch("Logbuch")
                Exit Sub

            Case "ToolSDDatenfelder"
                Datenfelder()
                Exit Sub

            Case "ToolSDFeldberechnung"
                Funktionen()
                Exit Sub

            Case "ToolAGErforschen"
                AccessTreeList()
                Exit Sub

            Case "ToolAGKennzahlen"
                Bankleitzahl()
                Exit Sub

            Case "ToolAGSEPADruck"
                SEPAprint()
                Exit Sub

            Case "ToolAGCompact"
                AccessCompact()
                Exit Sub

            Case "ToolAGTaschenrechner"
                CalcOpen()
                Exit Sub

            Case "ToolAGEinstellungen"
                Optionen()
                Exit Sub

            Case "ToolHEHilfe"
                Hilfe()
                Exit Sub

            Case "ToolHESystem"
                SysInfo()
                Exit Sub

            Case "ToolFEUnter"
                LayoutMdi(MdiLayout.TileHorizontal)
                Exit Sub

            Case "ToolFENeben"
                LayoutMdi(MdiLayout.TileVertical)
                Exit Sub

            Case "ToolFEHinter"
                LayoutMdi(MdiLayout.Cascade)
                Exit Sub

            Case "ToolFEFree"
                Fenster()
                Exit Sub


            Case "ToolArrange"
                ToolsVisible()
                Exit Sub

        End Select
    End Sub

    ''' <summary>
    ''' What the next ToolsVisible gives the buttons right of ToolArrange. It starts False, so the
    ''' call in Start_Load hides them and a later call shows them again.
    ''' </summary>
    Private FreeClick As Boolean

    ''' <summary>
    ''' Toggles every toolbar item after ToolArrange, using FreeClick as the new Visible value.
    ''' </summary>
    Private Sub ToolsVisible()
        Dim i As Short
        Dim ToolI As Short = 0
        Dim lastI As Short

        lastI = Tools.Items.Count
        ' The loop does not stop at a match, so the last item named ToolArrange wins. If no item
        ' has that name, ToolI stays 0 and every item after the first is toggled.
        For i = 0 To lastI - 1
            If Tools.Items(i).Name = "ToolArrange" Then
                ToolI = i
            End If
        Next

        ' If ToolArrange is the last item, nothing is toggled and FreeClick keeps its value.
        If ToolI < lastI - 1 Then
            For i = ToolI + 1 To lastI - 1
                Tools.Items(i).Visible = FreeClick
            Next i
            ' Flipped so that the next call does the opposite.
            FreeClick = Not FreeClick
        End If

    End Sub

    Private Sub ToolsReset()
        ' Only stores "0" under Parameter/Tools in the application's registry settings; the
        ' toolbar on screen is not changed now.
        SaveSetting(Application.ProductName, "Parameter", "Tools", "0")
        MessageBox.Show("Ausführung beim nächsten Programmstart", "Symbolleiste zurücksetzen")
    End Sub

#End Region

#Region "Datenbank umstellen"

    ''' <summary>
    ''' aktiv turns the database-dependent menus on or off together. Buttons that work without a
    ''' database are then forced back on, so the order of the two toolbar passes matters.
    ''' </summary>
    Private Sub SetMenueEnabled(aktiv As Boolean)
        Dim MenuButton As ToolStripItem

        FileCloseMenu.Enabled = aktiv
        FileCopyMenu.Enabled = aktiv
        FileDeleteMenu.Enabled = aktiv
        ImportMenu.Enabled = aktiv
        GaudeamMenu.Enabled = aktiv

        ExportMenu.Enabled = aktiv
        DruckLMenu.Enabled = aktiv
        DruckKMenu.Enabled = aktiv

        ' Gaudeam visibility follows GloWingolf alone, whatever aktiv is.
        GaudeamMenu.Visible = GloWingolf
        ZählerMenu.Visible = aktiv
        ' When active, the counter menu shows only if GloDatenbankart contains "Z", e.g. "KZ"
        ' shows it and "K" hides it.
        If aktiv Then ZählerMenu.Visible = InStr(GloDatenbankart, "Z") > 0

        KassenbuchMenu.Enabled = aktiv
        MitgliederMenu.Enabled = aktiv

        StatistikMenu.Enabled = aktiv
        StammdatenMenu.Enabled = aktiv

        For Each MenuButton In Tools.Items
            MenuButton.Enabled = aktiv
        Next

        With Tools.Items

            .Item("ToolDAOpen").Enabled = True
            .Item("ToolDAProgEnd").Enabled = True

            .Item("ToolAGKennzahlen").Enabled = True
            .Item("ToolAGCompact").Enabled = True
            .Item("ToolAGErforschen").Enabled = True
            .Item("ToolAGTaschenrechner").Enabled = True
            .Item("ToolAGEinstellungen").Enabled = True

            .Item("ToolHEHilfe").Enabled = True
            .Item("ToolHESystem").Enabled = True

            .Item("ToolArrange").Enabled = True

            ' Overrides the True set a few lines above: Kennzahlen stays usable only when a
            ' GloKENNZFile is configured.
            .Item("ToolAGKennzahlen").Enabled = GloKENNZFile <> ""

        End With

        KennzahlenMenu.Enabled = GloKENNZFile <> ""
    End Sub

    ''' <summary>
    ''' Returns True only when the user answers Yes (the default button). On No the database is
    ''' closed and False is returned, so callers must stop.
    ''' </summary>
    Private Function DatenbankUmstellen() As Boolean
        Dim Konvert As Boolean

        DatenbankUmstellen = False
        Konvert = MessageBox.Show("Die Datenbank der Version " & OptionGet("Version") & " wird konvertiert." & vbCrLf &
                           vbCrLf & "Datenbank umstellen?",
                           GloDBLocalOrServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                           MessageBoxDefaultButton.Button1) = DialogResult.Yes
        If Konvert Then
            DatenbankUmstellen = True
        Else
            CloseDBase()
        End If
    End Function

    ''' <summary>
    ''' Rebuilds Mitglieder as MitgliederNEU with a leading MNr key and two validity dates, copies
    ''' every row, then swaps the tables and re-creates the relations. With ShowMessage False it
    ''' runs without asking.
    ''' </summary>
    Private Sub MitgliederTabelleTo905(ShowMessage As Boolean)
        Dim MNRNeu As ADOX.Catalog
        Dim Eintrittstag As Date
        Dim SpalteEintrittstag As Short

        Dim i As Short
        Dim RSMitglieder As ADODB.Recordset

        Dim tblNEU As ADOX.Table
        Dim clmNEU As ADOX.Column
        Dim IndexNEU As ADOX.Index
        Dim RSMitgliederNEU As ADODB.Recordset

        Dim tblOLD As ADOX.Table
        Dim key As ADOX.Key
        Dim LogbuchIST As Boolean

        If ShowMessage Then If Not DatenbankUmstellen() Then Exit Sub

        MNRNeu = New ADOX.Catalog
        MNRNeu.ActiveConnection = GloADOConn

        ' Mitglieder anlegen
        tblNEU = New ADOX.Table
        RSMitglieder = New ADODB.Recordset
        RSMitglieder.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        DBOpenADODBRecordSet(False, GloADOConn, RSMitglieder, "SELECT * FROM Mitglieder")

        tblNEU = New ADOX.Table
        tblNEU.Name = "MitgliederNEU"
        ' These three columns take positions 0 to 2, so every copied column from index 3 on keeps
        ' the same index in both tables. The row copy below relies on that.
        DBAddFieldToTable(MNRNeu, tblNEU, "MNr", ADOX.DataTypeEnum.adInteger, 0, False, False)
        DBAddFieldToTable(MNRNeu, tblNEU, "gültig von", ADOX.DataTypeEnum.adDate, 0, False, False)
        DBAddFieldToTable(MNRNeu, tblNEU, "gültig bis", ADOX.DataTypeEnum.adDate, 0, True, False)

        ' Old columns 1 and 2 get no column here; their places hold the validity dates. An old
        ' column named MNr (any case) is renamed MitglNr so it does not clash with the new key.
        For i = 3 To RSMitglieder.Fields.Count - 1
            clmNEU = New ADOX.Column
            clmNEU.ParentCatalog = MNRNeu
            If UCase(RSMitglieder.Fields(i).Name) = "MNR" Then
                clmNEU.Name = "MitglNr"
            Else
                clmNEU.Name = RSMitglieder.Fields(i).Name
            End If
            ' SpalteEintrittstag stays 0 when no column from index 3 on is named Eintrittstag; the
            ' row copy reads 0 as "no entry date column".
            If RSMitglieder.Fields(i).Name = "Eintrittstag" Then SpalteEintrittstag = i
            clmNEU.Type = RSMitglieder.Fields(i).Type
            clmNEU.DefinedSize = RSMitglieder.Fields(i).DefinedSize
            clmNEU.Properties("Jet OLEDB: Allow Zero Length").Value = True
            tblNEU.Columns.Append(clmNEU, ADOX.DataTypeEnum.adVarWChar, 0)
        Next i
        ' If appending fails, a table of the same name is deleted and the append is tried once
        ' more; a second failure is not caught.
        Try
            MNRNeu.Tables.Append(tblNEU)
        Catch
            MNRNeu.Tables.Delete(tblNEU.Name)
            MNRNeu.Tables.Append(tblNEU)
        End Try

        ' MNr becomes a unique primary key, so two old rows with the same first-column value would
        ' make Update fail.
        IndexNEU = New ADOX.Index
        IndexNEU = New ADOX.Index
        IndexNEU.Name = "MNr"
        IndexNEU.PrimaryKey = True
        IndexNEU.Unique = True
        IndexNEU.Columns.Append("MNr", tblNEU.Columns("MNr").Type, tblNEU.Columns("MNr").DefinedSize)
        tblNEU.Indexes.Append(IndexNEU)

        RSMitgliederNEU = New ADODB.Recordset
        DBOpenADODBRecordSet(False, GloADOConn, RSMitgliederNEU, "Select * from MitgliederNEU")

        ' Today's date is the fallback "gültig von" for rows without an entry date.
        Eintrittstag = Today

        With RSMitglieder
            .MoveFirst()
            Do While Not .EOF
                With RSMitgliederNEU
                    .AddNew()
                    .Fields(0).Value = RSMitglieder.Fields(0).Value
                    If SpalteEintrittstag = 0 Then
                        .Fields(1).Value = Eintrittstag
                    ElseIf IsDBNull(RSMitglieder.Fields(SpalteEintrittstag).Value) Then
                        .Fields(1).Value = Eintrittstag
                    Else
                        .Fields(1).Value = RSMitglieder.Fields(SpalteEintrittstag).Value
                    End If

                    For i = 3 To RSMitglieder.Fields.Count - 1
                        ' Null source values are skipped, so those fields keep whatever default
                        ' the new table gives.
                        If Not IsDBNull(RSMitglieder.Fields(i).Value) Then .Fields(i).Value = RSMitglieder.Fields(i).Value
                    Next

                    .Update()
                End With
                .MoveNext()
            Loop
            RSMitgliederNEU.Close()
            .Close()
        End With

        ' Foreign keys that point at Mitglieder must go before that table can be deleted. Keys are
        ' walked backwards because each Delete shifts the indexes after it. Only objects of type
        ' TABLE are checked.
        LogbuchIST = False
        For Each tblOLD In MNRNeu.Tables
            If tblOLD.Name = "LogbuchIST" Then LogbuchIST = True
            If tblOLD.Type = "TABLE" Then
                For k As Integer = MNRNeu.Tables(tblOLD.Name).Keys.Count - 1 To 0 Step -1
                    key = MNRNeu.Tables(tblOLD.Name).Keys(k)
                    If key.RelatedTable = "Mitglieder" Then MNRNeu.Tables(tblOLD.Name).Keys.Delete(key.Name)
                Next
            End If
        Next

        ' After the old table is dropped, the rebuilt one takes its name and the relations to
        ' Kassenbuch and Einzugsdaten are re-created. LogbuchIST gets one only if it was found
        ' above.
        MNRNeu.Tables.Delete("Mitglieder")
        MNRNeu.Tables("MitgliederNEU").Name = "Mitglieder"
        AddRelationToTable(MNRNeu, "Mitglieder", "Kassenbuch", "MNr", "MNr", False)
        AddRelationToTable(MNRNeu, "Mitglieder", "Einzugsdaten", "MNr", "MNr", False)
        If LogbuchIST Then AddRelationToTable(MNRNeu, "Mitglieder", "LogbuchIST", "MNr", "MNr", False)

        MNRNeu = Nothing
    End Sub

    ''' <summary>
    ''' Queries(0, i) holds a query's name and Queries(1, i) its SQL text. Each alt(k) found in the
    ''' text is replaced by neu(k), so neu needs at least as many entries as alt.
    ''' </summary>
    Private Sub AustauschAbfragen(Queries(,) As String, alt() As String, neu() As String)
        Dim index As Short
        Dim aindex As Short

        ' A first query without a name is taken as an empty list, and nothing is changed.
        If Queries(0, 0) = Nothing Then Exit Sub 'Vorsichtsmaßnahme

        For index = 0 To UBound(Queries, 2)
            For aindex = 0 To UBound(alt)
                If alt(aindex) <> "" Then
                    ' Pairs are applied in order, so a later pair also sees text produced by an
                    ' earlier one. An empty alt entry is skipped.
                    If InStr(Queries(1, index), alt(aindex)) > 0 Then Queries(1, index) = Queries(1, index).Replace(alt(aindex), neu(aindex))
                End If
            Next aindex
        Next index

        If GloServerSelected Then
            For index = 0 To UBound(Queries, 2)
                ' On a server each view is redefined in place, with its name quoted in backticks.
                DBExecuteCommand("ALTER VIEW `" & Queries(0, index) & "` AS " & Queries(1, index))
            Next index
        Else
            Dim QNEU As New ADOX.Catalog
            Dim CMD As ADODB.Command

            QNEU.ActiveConnection = GloADOConn

            ' Locally, every stored procedure and view is deleted and only the entries of Queries
            ' are added back as procedures, so any query not in the array is lost. For a read-only
            ' file nothing is written, although the array text has already been changed.
            If Not GloDBFileRO Then
                ' Deleting index 0 until the count is 0 avoids the index shift that a forward loop
                ' would hit.
                While QNEU.Procedures.Count > 0
                    QNEU.Procedures.Delete(0)
                End While
                While QNEU.Views.Count > 0
                    QNEU.Views.Delete(0)
                End While

                For index = 0 To UBound(Queries, 2)
                    CMD = New ADODB.Command
                    CMD.CommandText = Queries(1, index)
                    QNEU.Procedures.Append(Queries(0, index), CMD)
                Next index
            End If

            QNEU = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Rewrites the text in the second column of every Listen row, applying the alt/neu pairs line
    ''' by line. It does nothing for a read-only file.
    ''' </summary>
    Private Sub AustauschListen(alt() As String, neu() As String)
        Dim i As Short
        Dim aindex As Short
        Dim lines() As String

        If Not GloDBFileRO Then
            Dim RSListen As New ADODB.Recordset
            DBOpenADODBRecordSet(False, GloADOConn, RSListen, "SELECT * FROM Listen")

            While Not RSListen.EOF
                lines = Split(RSListen.Fields(1).Value, vbCrLf)
                ' Both loops start at 1: the first line of each text and the first alt/neu pair
                ' are never used here, unlike in AustauschAbfragen.
                For i = 1 To UBound(lines)
                    For aindex = 1 To UBound(alt)
                        If alt(aindex) <> "" Then lines(i) = lines(i).Replace(alt(aindex), neu(aindex))
                    Next aindex
                Next i
                ' The lines are joined back with CRLF, so the stored line structure is kept and
                ' only replaced text differs.
                RSListen.Fields(1).Value = lines(0)
                For i = 1 To UBound(lines)
                    RSListen.Fields(1).Value &= vbCrLf & lines(i)
                Next i
                RSListen.Update()
                RSListen.MoveNext()
            End While
            RSListen.Close()
        End If
    End Sub

#End Region

End Class
