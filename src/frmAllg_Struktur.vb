' Shows the structure of a chosen database as a tree. After a file is picked with btnOpen,
' analysieren opens an ADODB connection, binds an ADOX catalog to it and adds root nodes for name,
' properties, tables, views or queries, procedures and, for non-server databases, system tables.
' Double-clicking a table node opens it in frmAllg_DBTable. The shared GloDBLocalOrServer and
' GloServerSelected are changed while the form is in use and set back from OpenDB on close, so the
' program continues with the previous database.
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Windows.Forms

Public Class frmAllg_Struktur
    ''' <summary>
    ''' Captured when the form object is created, before btnOpen_Click overwrites the global.
    ''' </summary>
    Private OpenDB As String = GloDBLocalOrServer          ' the database open in the program, current again when the window closes

    Private Sub frmAllg_Struktur_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' GloServerSelected is recomputed from the restored name, because analysieren set it for
        ' the analysed database.
        GloDBLocalOrServer = OpenDB
        GloServerSelected = DBDatabaseOnServer(OpenDB)
    End Sub

    Private Sub frmAllg_Struktur_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call SetHelpTopic(Me, "MenuAllgemein_Erforschen")

    End Sub

    Private Sub Me_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress

        ' Code 27 is Escape; closing also runs the restore in FormClosed.
        If Asc(e.KeyChar) = 27 Then

            Me.Close()

        End If

    End Sub

    ''' <summary>
    ''' Parents are addressed by position: cnt counts root nodes so cnt - 1 is the root being
    ''' filled, j2 indexes the last child under it and j1 the last heading under the current table.
    ''' Each counter must rise right after its node is added, or later Nodes.Item calls reach the
    ''' wrong parent.
    ''' </summary>
    Private Sub analysieren()

        Dim tn As TreeNode, cnt As Short, j1 As Short, j2 As Short
        Dim strText As String
        Dim conn As ADODB.Connection = New ADODB.ConnectionClass
        Dim prp As ADODB.Property
        Dim cat As New ADOX.Catalog
        Dim tbl As ADOX.Table
        Dim idx As ADOX.Index
        Dim vwe As ADOX.View
        Dim prc As ADOX.Procedure
        Dim key As ADOX.Key
        Dim cmd As ADODB.Command
        Dim rs As ADODB.Recordset = New ADODB.RecordsetClass
        Dim gg As Short, ggg As Short

        TreeView1.Nodes.Clear()

        ' Set before building, since keys, views, procedures and system tables all branch on it.
        GloServerSelected = DBDatabaseOnServer(GloDBLocalOrServer) 'Server-DB ?
        Call DBOpenMyADODBConn(conn, GloDBLocalOrServer)
        Try

            cat.ActiveConnection = conn

            '=== Datenbank-Name
            tn = New TreeNode(GloDBLocalOrServer, 1, 1) 'Datenbank Name
            TreeView1.Nodes.Add(tn)
            cnt = cnt + 1

            '=== Datenbank-Eigenschaft
            tn = New TreeNode("Eigenschaften", 2, 2)
            TreeView1.Nodes.Add(tn)
            cnt = cnt + 1
            ' Each property becomes a leaf Name=Value under the root at index cnt - 1 = 1.
            For Each prp In conn.Properties
                TreeView1.Nodes.Item(cnt - 1).Nodes.Add(prp.Name & "=" & prp.Value)
            Next

            '=== Datenbank-Tabellen-Liste
            tn = New TreeNode("ACCESS TABLE (Daten)", 3, 3)
            TreeView1.Nodes.Add(tn)
            cnt = cnt + 1
            For Each tbl In cat.Tables
                ' System tables are left out here and get their own root further down.
                If tbl.Type = "TABLE" Or tbl.Type = "LINK" Then

                    strText = tbl.Name 'Objektname
                    If tbl.Type = "LINK" Then strText = strText & " (LINK)"
                    tn = New TreeNode(strText, 4, 4)
                    ' The Tag keeps the bare name, so a node shown as "Orders (LINK)" still passes
                    ' "Orders" on double-click.
                    tn.Tag = tbl.Name 'Tabellenname ohne Zusatz
                    TreeView1.Nodes.Item(cnt - 1).Nodes.Add(tn)
                    j2 = j2 + 1
                    ' j1 restarts per table because the INDIZES, KEYS and FIELDS headings are
                    ' numbered per table.
                    j1 = 0

                    '=== Datenbank-Table-Indizes
                    If tbl.Indexes.Count > 0 Then
                        ' Added whenever the table has any index, so it stays empty if none is a
                        ' primary key.
                        tn = New TreeNode("INDIZES", 5, 5)
                        TreeView1.Nodes.Item(cnt - 1).Nodes.Item(j2 - 1).Nodes.Add(tn)
                        j1 = j1 + 1
                        For Each idx In tbl.Indexes
                            If idx.PrimaryKey Then
                                ' Names shorter than five characters get image 6, others image 7;
                                ' a key named "PK" (length 2) gets image 6.
                                If Len(idx.Name) < 5 Then
                                    tn = New TreeNode(idx.Name, 6, 6)
                                Else
                                    tn = New TreeNode(idx.Name, 7, 7)
                                End If
                                TreeView1.Nodes.Item(cnt - 1).Nodes.Item(j2 - 1).Nodes.Item(j1 - 1).Nodes.Add(tn)
                            End If
                        Next
                    End If

                    '=== Datenbank-TabellenFelder-RelatedTable
                    If Not GloServerSelected Then
                        ' Keys are counted first so the KEYS heading appears only when at least
                        ' one key points to another table.
                        gg = 0
                        For Each key In tbl.Keys
                            If key.RelatedTable <> "" Then 'Auf Tabelle zeigt...
                                gg = gg + 1
                            End If
                        Next
                        If gg > 0 Then
                            tn = New TreeNode("KEYS (Relationen zu...)", 13, 13)
                            TreeView1.Nodes.Item(cnt - 1).Nodes.Item(j2 - 1).Nodes.Add(tn)
                            j1 = j1 + 1
                            For Each key In tbl.Keys
                                If key.RelatedTable <> "" Then 'Auf Tabelle zeigt...
                                    tn = New TreeNode(key.RelatedTable, 0, 0)
                                    TreeView1.Nodes.Item(cnt - 1).Nodes.Item(j2 - 1).Nodes.Item(j1 - 1).Nodes.Add(tn)
                                End If
                            Next
                        End If
                    End If

                    '=== Datenbank-TabellenFelder
                    If tbl.Columns.Count > 0 Then
                        tn = New TreeNode("FIELDS", 5, 5)
                        TreeView1.Nodes.Item(cnt - 1).Nodes.Item(j2 - 1).Nodes.Add(tn)
                        j1 = j1 + 1
                        ' Field names and types come from a SELECT * recordset; rs is closed after
                        ' each table so it can be reopened for the next.
                        Call DBOpenADODBRecordSet(True, conn, rs, "SELECT * FROM [" & tbl.Name & "]", False)
                        For ggg = 0 To rs.Fields.Count - 1
                            strText = rs.Fields(ggg).Name & "; Typ:" & DBFTypeConv("ADOType", "Klartext", CStr(rs.Fields(ggg).Type))
                            ' Only adVarWChar fields get a length, e.g. a field Name with
                            ' DefinedSize 50 gives "Name; Typ:<converted type>; Länge:50".
                            If rs.Fields(ggg).Type = DataTypeEnum.adVarWChar Then strText = strText & "; Länge:" & rs.Fields(ggg).DefinedSize
                            tn = New TreeNode(strText, 8, 8)
                            TreeView1.Nodes.Item(cnt - 1).Nodes.Item(j2 - 1).Nodes.Item(j1 - 1).Nodes.Add(tn)
                        Next
                        rs.Close()
                    End If

                End If
            Next tbl

            Dim myE(,) As String, i1 As Short

            '=== Datenbank-ViewsAndQueries
            If GloServerSelected Then
                ' No new root is made on a server, so each entry goes under the table root at cnt
                ' - 1 with j2 continuing after the last table; row 0 holds the name, row 1 the
                ' text shown beneath it.
                myE = ViewsAndQueries("")
                For i1 = 0 To UBound(myE, 2)
                    tn = New TreeNode(myE(0, i1), 10, 10)
                    TreeView1.Nodes.Item(cnt - 1).Nodes.Add(tn)
                    j2 = j2 + 1
                    tn = New TreeNode(myE(1, i1))
                    TreeView1.Nodes.Item(cnt - 1).Nodes.Item(j2 - 1).Nodes.Add(tn)
                Next
            Else
                '=== Datenbank-Views-Liste
                tn = New TreeNode("VIEWS (Abfragen)", 9, 9)
                TreeView1.Nodes.Add(tn)
                cnt = cnt + 1
                j2 = 0
                For Each vwe In cat.Views
                    tn = New TreeNode(vwe.Name, 10, 10)
                    TreeView1.Nodes.Item(cnt - 1).Nodes.Add(tn)
                    j2 = j2 + 1
                    cmd = vwe.Command
                    tn = New TreeNode(cmd.CommandText)
                    TreeView1.Nodes.Item(cnt - 1).Nodes.Item(j2 - 1).Nodes.Add(tn)
                Next
            End If

            '=== Datenbank-Procedures-Liste
            If GloServerSelected Then
                tn = New TreeNode("ROUTINES", 9, 9)
            Else
                tn = New TreeNode("PROCEDURES", 9, 9)
            End If
            TreeView1.Nodes.Add(tn)
            cnt = cnt + 1
            j2 = 0
            For Each prc In cat.Procedures
                tn = New TreeNode(prc.Name, 10, 10)
                TreeView1.Nodes.Item(cnt - 1).Nodes.Add(tn)
                j2 = j2 + 1
                ' Server procedures get a "?" leaf instead of their command text.
                If GloServerSelected Then
                    tn = New TreeNode("?")
                Else
                    cmd = prc.Command
                    tn = New TreeNode(cmd.CommandText)
                End If
                TreeView1.Nodes.Item(cnt - 1).Nodes.Item(j2 - 1).Nodes.Add(tn)
            Next

            '=== System-Table-Liste
            If Not GloServerSelected Then
                tn = New TreeNode("SYSTEM TABLE", 11, 11)
                TreeView1.Nodes.Add(tn)
                cnt = cnt + 1
                j2 = 0
                For Each tbl In cat.Tables
                    If tbl.Type = "SYSTEM TABLE" Then
                        tn = New TreeNode(tbl.Name, 12, 12)
                        TreeView1.Nodes.Item(cnt - 1).Nodes.Add(tn)
                        j2 = j2 + 1
                        For Each prp In tbl.Properties
                            TreeView1.Nodes.Item(cnt - 1).Nodes.Item(j2 - 1).Nodes.Add(prp.Name & "=" & prp.Value)
                        Next
                    End If
                Next
            End If

            ' Index 2 is the table list, the third root after name and properties.
            TreeView1.Nodes.Item(2).Expand()
        Finally
            ' rs may still be open if reading a table's fields failed; the connection is closed on
            ' both success and error.
            If rs.State <> ObjectStateEnum.adStateClosed Then rs.Close()
            If conn.State <> ObjectStateEnum.adStateClosed Then conn.Close()
        End Try

        ' Reached only when no exception left the Try block.
        Label1.Visible = True
        Label2.Visible = True
        PictureBox1.Visible = True

    End Sub

    Private Sub myCL_MyClick() Handles myCL.MyClick

        Me.Close()

    End Sub

    Private Sub TreeView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.DoubleClick

        Dim strTitel As String
        Dim frmNew As frmAllg_DBTable

        ' Only table nodes use image index 4, so double-clicks on other nodes do nothing.
        If TreeView1.SelectedNode IsNot Nothing AndAlso TreeView1.SelectedNode.ImageIndex = 4 Then 'Tabelle

            strTitel = CStr(TreeView1.SelectedNode.Tag) 'Tabellenname

            frmNew = New frmAllg_DBTable
            frmNew.Start(GloDBLocalOrServer, strTitel)

        End If

    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click

        Dim frmNew As frmDatei_OpenFile

        frmNew = New frmDatei_OpenFile()
        frmNew.MyFileSave = False 'Open
        frmNew.ShowDialog()
        ' The global is replaced at once; an empty name skips the analysis, and OpenDB restores
        ' the value on close.
        GloDBLocalOrServer = frmNew.MyFileName
        If GloDBLocalOrServer <> "" Then Call analysieren()

    End Sub

End Class
