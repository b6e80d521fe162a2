' Lets the user pick an Access or Excel file, list its tables, and either link one of them into
' the program's own database (the GloADOConn catalog) or copy it there under a name that starts
' with "#". The path label laDBtoLink drives everything: changing it switches the Access/Excel
' radio buttons, and the source lists and imports read the file it names. ListLinkedFill rebuilds
' the list of "#" tables after every change, passes the catalog to the main menu and clears
' texNewName. The last path is saved on closing and restored on loading.
Imports System.ComponentModel
Imports System.Data.OleDb 'für Import Excel-Tabelle
Imports System.Data.Common


Public Class frmEX_Tables


    Private Sub frmEX_LinkedTables_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        SetHelpTopic(Me, "MenuExtern_Tabellen")

        ' Restoring the path fires the TextChanged handler, so the radio buttons match the file
        ' type before the source tables are listed.
        laDBtoLink.Text = OptionGet("LinkedDBName")
        ListTableNamesFill()
        ListLinkedFill()



    End Sub
    Private Sub frmEX_LinkedTables_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing

        ' The path is stored through PathNameShort, and readers convert it back with PathNameLong
        ' before opening the file.
        OptionPut("LinkedDBName", PathNameShort(laDBtoLink.Text))

    End Sub

    ''' <summary>
    ''' Creates a Jet link to the table chosen in listAuswahl instead of copying data, so the rows
    ''' stay in the source Access file.
    ''' </summary>
    Private Sub Table_Link()
        Dim CatDB As New ADOX.Catalog
        CatDB.ActiveConnection = GloADOConn

        Dim catTarget As ADOX.Catalog = CatDB
        Dim strDBName As String = PathNameLong(laDBtoLink.Text)

        Dim newTable As New ADOX.Table
        Dim NewName As String = texNewName.Text

        ' Every imported or linked table gets the "#" prefix that ListLinkedFill filters on, so
        ' "Kunden" becomes "#Kunden"; a name already starting with "#" is kept.
        If Strings.Left(NewName, 1) <> "#" Then NewName = "#" & NewName
        newTable.Name = NewName

        newTable.ParentCatalog = catTarget


        newTable.Properties("Jet OLEDB:Link Provider String").Value = "MS Access;DATABASE=" & strDBName
        newTable.Properties("Jet OLEDB:Remote Table Name").Value = listAuswahl.Text
        newTable.Properties("Jet OLEDB:Create Link").Value = True

        Try

            ' Append does the work: a failure such as a duplicate name or an unreachable file is
            ' shown to the user and nothing is added.
            catTarget.Tables.Append(newTable)

        Catch ex As Exception

            MessageBox.Show(ex.Message, "Tabelle übernehmen", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        ListLinkedFill()

    End Sub
    ''' <summary>
    ''' Linking Excel only shows a notice; the Excel link path in btnCopyOrLink creates nothing.
    ''' </summary>
    Private Sub Table_LinkExcel()

        MessageBox.Show("Die verlinkte Tabelle kann nicht angelegt werden." & vbNewLine & vbNewLine & "Eine mit MS Access angelegte verlinkte Exceltabelle" & vbNewLine & "wir aber erkannt und geöffnet.",
                        "Exceltabelle verlinken", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub


    Private Sub Table_Copy()

        Dim NewName As String = texNewName.Text

        ' An empty name does nothing; btnCopyOrLink already exits in that case.
        Select Case NewName


            Case "" ' ist empty
            Case Else


                If Strings.Left(NewName, 1) <> "#" Then NewName = "#" & NewName
                Dim strDBName As String = PathNameLong(laDBtoLink.Text) ' vollständiger Pfad
                Select Case FileExtOnly(strDBName)
                    Case "mdb", "accdb"


                        ' For Access sources, Jet copies the whole table in one statement: with
                        ' texNewName "Kunden" it runs SELECT * INTO [#Kunden] FROM [Kunden] IN
                        ' 'path'. The unprefixed text names the source table and the prefixed name
                        ' the target.
                        DBExecuteCommand("SELECT * INTO [" & NewName & "] FROM [" & texNewName.Text & "] IN '" & strDBName & "'", False, False)

                    Case Else

                        Dim MyOleDBConn As New OleDb.OleDbConnection
                        ' Excel and other files are read through OleDb into a DataSet, then
                        ' rebuilt row by row in the program's database.
                        DBOpenMyOleDBConn(MyOleDBConn, PathNameLong(laDBtoLink.Text)) ' den oberen ADODBConnecor übernehmen

                        ' If the helper could not open the file, the copy stops without creating a
                        ' table.
                        If MyOleDBConn.State = ConnectionState.Closed Then Exit Sub

                        Dim MyOleDBadapter As New OleDb.OleDbDataAdapter
                        Dim MydataSet As New DataSet
                        Dim MyADORS As New ADODB.Recordset

                        Dim SoBefehl As String = "SELECT * FROM [" & texNewName.Text & "]"

                        ' ADO.NET-Kommando erzeugen ...
                        Dim MyCommand As OleDbCommand = New OleDbCommand()
                        MyCommand.Connection = MyOleDBConn
                        ' ... für Tabelle ausführen
                        MyCommand.CommandType = CommandType.Text
                        MyCommand.CommandText = SoBefehl

                        MyOleDBadapter.SelectCommand = MyCommand

                        ' Closing is harmless here because DataAdapter.Fill opens a closed
                        ' connection itself and closes it again afterwards.
                        MyOleDBConn.Close()


                        MyOleDBadapter.Fill(MydataSet)

                        ' ************************************************************
                        ' neue Tabelle anlegen


                        Dim CatDB As New ADOX.Catalog
                        CatDB.ActiveConnection = GloADOConn
                        Dim newTable As New ADOX.Table
                        Dim x As Integer

                        newTable.Name = NewName
                        newTable.ParentCatalog = CatDB


                        ' *** neue Tabelle anlegen


                        Dim Feld As ADOX.Column

                        Dim sBefehl1 As String
                        Dim sBefehl2 As String = ""
                        Dim sValue As String

                        Dim i As Integer = 0

                        ' Every column is created as adVarWChar text whatever the source type, so
                        ' numbers and dates arrive as their ToString text.
                        For x = 0 To MydataSet.Tables(0).Columns.Count - 1

                            Feld = New ADOX.Column

                            If checkHeader.Checked Then
                                Feld.Name = MydataSet.Tables(0).Columns(x).ColumnName
                            Else
                                ' Str puts a leading space before non-negative numbers, so column
                                ' 0 is named "Feld 0", not "Feld0".
                                Feld.Name = "Feld" & Str(x)
                            End If

                            newTable.Columns.Append(Feld, ADOX.DataTypeEnum.adVarWChar, 0)


                        Next
                        ' The table must exist before the INSERT loop below runs against it.
                        CatDB.Tables.Append(newTable)

                        ' *************************************************************

                        sBefehl1 = "INSERT INTO [" & newTable.Name & "] VALUES ('"


                        ' One INSERT per source row; for values A and B the statement is INSERT
                        ' INTO [#T] VALUES ('A','B');
                        Do While i < MydataSet.Tables(0).Rows.Count


                            sBefehl2 = ""


                            For x = 0 To MydataSet.Tables(0).Columns.Count - 1

                                If x > 0 Then

                                    sBefehl2 = sBefehl2 & "','"

                                End If

                                ' Doubling single quotes keeps a value like O'Neil inside its
                                ' string literal as 'O''Neil'.
                                sValue = MydataSet.Tables(0).Rows(i).ItemArray(x).ToString.Replace("'", "''")


                                sBefehl2 = sBefehl2 & sValue


                            Next x

                            sBefehl2 = sBefehl2 & "');"

                            DBExecuteCommand(sBefehl1 & sBefehl2, False, False)

                            i += 1


                        Loop
                End Select
                ' ************************************************************

                ' tabelle aktualisieren
                ListLinkedFill()

        End Select

    End Sub


    Private Sub btnCopyOrLink_Click(sender As System.Object, e As System.EventArgs) Handles btnCopyOrLink.Click

        ' Both a source file and a name are needed; the name is normally filled by selecting a
        ' source table.
        If laDBtoLink.Text = "" Or texNewName.Text = "" Then Exit Sub

        If checkLink.Checked Then
            If radAccess.Checked Then
                Table_Link() ' MS Access
            Else
                Table_LinkExcel() ' Excel 
            End If


        Else
            Table_Copy()

        End If

    End Sub
    Private Sub btnOpenFile_Click(sender As System.Object, e As System.EventArgs) Handles btnOpenFile.Click

        OpenFileDialog1.Title = "Access-Datenbank zum Import öffnen"

        ' The filter follows the radio buttons, but the chosen file's extension resets them again
        ' through the TextChanged handler.
        If radAccess.Checked Then
            OpenFileDialog1.Filter = "Access 2007(*.accdb)|*.accdb|Access (*.mdb)|*.mdb"
        Else
            OpenFileDialog1.Filter = "Excel und Excel 2007 (*.xls; *.xlsx)|*.xls;*.xlsx"
        End If


        OpenFileDialog1.InitialDirectory = PathName(GloDBLocalOrServer)

        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            laDBtoLink.Text = OpenFileDialog1.FileName
            ListTableNamesFill()
        End If


    End Sub

    ''' <summary>
    ''' Opens a separate ADODB connection to the source file and lists only entries whose ADOX type
    ''' is "TABLE", so views and system tables are left out.
    ''' </summary>
    Private Sub ListTableNamesFill()

        If laDBtoLink.Text = "" Then Exit Sub

        Dim MyADOAccessConn As New ADODB.Connection

        Dim StrDBname As String = laDBtoLink.Text
        Dim strDBNameLong As String = PathNameLong(StrDBname)

        DBOpenMyADODBConn(MyADOAccessConn, strDBNameLong) ' den oberen ADODBConnecor übernehmen

        ' An unopened file leaves the previous list in place, because the clear below is skipped.
        If MyADOAccessConn.State = ADODB.ObjectStateEnum.adStateClosed Then
            Exit Sub
        Else

            listAuswahl.Items.Clear()

            Dim Tbl As New ADOX.Table

            Dim Cat As New ADOX.Catalog
            Cat.ActiveConnection = MyADOAccessConn


            Dim strName As String
            Dim strType As String

            For Each Tbl In Cat.Tables

                strType = Tbl.Type.ToString

                If strType = "TABLE" Then

                    strName = Tbl.Name
                    listAuswahl.Items.Add(strName)

                End If

            Next Tbl


        End If

        MyADOAccessConn.Close()

    End Sub
    ''' <summary>
    ''' Shows only "#" tables of the program's database; linked ones get a " (LINK)" suffix, which
    ''' TableName strips again.
    ''' </summary>
    Private Sub ListLinkedFill()


        listLinked.Items.Clear()

        Dim strName As String = ""
        Dim CatDB As New ADOX.Catalog
        CatDB.ActiveConnection = GloADOConn


        For Each tbl As ADOX.Table In CatDB.Tables
            strName = tbl.Name
            If Strings.Left(tbl.Name, 1) = "#" Then

                If tbl.Type = "LINK" Then strName = strName & " (LINK)"

                listLinked.Items.Add(strName)
            End If

        Next

        ' The main form receives the same catalog so its menu of external tables matches this
        ' list.
        myfrmMain_Start.Menu_ExterneTabellen(CatDB)

        ' Clearing the name after each refresh prevents a later click from reusing the previous
        ' table name.
        texNewName.Text = ""

    End Sub

    Private Sub MyCL_MyClick() Handles MyCL.MyClick

        Me.Close()

    End Sub
    Private Sub btnDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete.Click


        ' Nothing is dropped unless a linked table is selected and the user confirms.
        If Not TableSelected("entfernen") Then Exit Sub
        If MessageBox.Show("Sind Sie sicher?", "externe Tabelle entfernen", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub

        Dim TableName As String = texNewName.Text


        ' The name comes from texNewName, which selecting in listLinked fills with the table name
        ' minus any "(LINK)" suffix.
        DBExecuteCommand("DROP Table [" & TableName & "]", False, False)

        ListLinkedFill()

    End Sub

    Private Sub btnNewName_Click(sender As System.Object, e As System.EventArgs) Handles btnNewName.Click

        If Not TableSelected("umbenennen") Then Exit Sub
        Dim CatDB As New ADOX.Catalog
        CatDB.ActiveConnection = GloADOConn


        Dim NewName As String = texNewName.Text

        If Strings.Left(NewName, 1) <> "#" Then NewName = "#" & NewName


        Try

            ' The old name is looked up from the list selection and the new one gets the "#"
            ' prefix; ADOX errors such as an existing name are shown rather than raised.
            CatDB.Tables.Item(TableName(listLinked.Text)).Name = NewName


        Catch ex As Exception

            MessageBox.Show(ex.Message, "Tabelle umbenennen", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        ListLinkedFill()

    End Sub

    ''' <summary>
    ''' Returns False with a message naming the action in S when no linked table is selected, so
    ''' callers can simply exit.
    ''' </summary>
    Private Function TableSelected(S As String) As Boolean

        If listLinked.SelectedItems.Count = 0 Then
            MessageBox.Show("Bitte markieren Sie einen Tabellennamen", "Tabelle " & S,
                             MessageBoxButtons.OK, MessageBoxIcon.Error)
            TableSelected = False
            Exit Function
        End If


        TableSelected = True

    End Function
    Private Sub listLinked_SelectedValueChanged(sender As Object, e As EventArgs) Handles listLinked.SelectedValueChanged

        texNewName.Text = TableName(listLinked.Text)

    End Sub

    Private Sub listAuswahl_SelectedValueChanged(sender As Object, e As EventArgs) Handles listAuswahl.SelectedValueChanged


        texNewName.Text = TableName(CStr(listAuswahl.SelectedItem))

    End Sub

    ''' <summary>
    ''' Cuts a list entry before its "(" and the space in front of it: "#Kunden (LINK)" has "(" at
    ''' position 9, so Left(…, 7) gives "#Kunden". Names without "(" are returned unchanged.
    ''' </summary>
    Private Function TableName(ListItem As String) As String

        Dim sT As String = ListItem
        Dim pos As Int16

        pos = CShort(InStr(sT, "("))
        If pos > 0 Then
            sT = Strings.Left(sT, pos - 2)
        End If

        TableName = sT

    End Function


    ''' <summary>
    ''' Runs on every text change of the path label: .xls and .xlsx select Excel, any other
    ''' extension selects Access.
    ''' </summary>
    Private Sub laDBtoLink_Click(sender As Object, e As EventArgs) Handles laDBtoLink.TextChanged

        Dim strExt As String = FileExtOnly(laDBtoLink.Text)

        If strExt = "xls" Or strExt = "xlsx" Then
            radExcel.Checked = True
        Else
            radAccess.Checked = True
        End If

        ' The header option only matters for the Excel copy, where it decides between source
        ' column names and generated "Feld" names.
        checkHeader.Visible = radExcel.Checked


    End Sub


End Class
