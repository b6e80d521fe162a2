''' <summary>
''' Scratch.
''' </summary>
Public Class StatJobsTests
    Private Shared Function Rows(sql As String) As String
        Dim rs As New ADODB.Recordset
        DBOpenADODBRecordSet(True, GloADOConn, rs, sql, False)
        Dim lines As New List(Of String)
        Do While Not rs.EOF
            lines.Add(String.Join("|", Enumerable.Range(0, rs.Fields.Count).Select(Function(i) "" & rs.Fields(i).Value)))
            rs.MoveNext()
        Loop
        rs.Close()
        Return String.Join(";", lines)
    End Function

    Private Shared Sub Type(g As DataGridView, col As Integer, row As Integer, text As String)
        g.CurrentCell = g(col, row)
        g.BeginEdit(True)
        g.EditingControl.Text = text
        g.EndEdit()
    End Sub

    Public Sub TestZaehler()
        InMain(Sub()
                   NewFileDatabase()
                   Console.WriteLine("members: " & Rows("SELECT MNr, Nachname FROM Mitglieder"))
                   Console.WriteLine("types: " & Rows("SELECT * FROM Zählertypen"))
                   GloADOConn.Execute("INSERT INTO Zählertypen (Typ, PreisProEinheit, PreisProTag, Steuer) VALUES ('Wasser', 2.5, 0.1, 1.07)")
                   Dim shown = Answering(Sub() myfrmMain_Start.Objekte())
                   Console.WriteLine("shown " & String.Join(" // ", shown))
                   Dim fo = Application.OpenForms.OfType(Of frmZähler_Mitglieder)().Single()
                   fo.DataGridMitgl.Rows(0).Selected = True
                   shown = Answering(Sub() fo.btnNeu.PerformClick())
                   Console.WriteLine("neu " & String.Join(" // ", shown) & " rows " & fo.DataGridZhl.RowCount)
                   Type(fo.DataGridZhl, 3, 0, "W-1")
                   Console.WriteLine("Zähler: " & Rows("SELECT * FROM Zähler"))
                   fo.mybtnCancel.Button1.PerformClick()

                   shown = Answering(Sub() myfrmMain_Start.Zählerstände())
                   Dim fs = Application.OpenForms.OfType(Of frmZähler_Stände)().Single()
                   Console.WriteLine("zähler rows " & fs.gridZähler.RowCount)
                   fs.gridZähler.ClearSelection()
                   fs.gridZähler.Rows(0).Selected = True
                   For Each p In {(New Date(2024, 1, 1), "100"), (New Date(2024, 12, 31), "220,5")}
                       fs.DatePicker.Value = p.Item1
                       fs.btnNewRow.PerformClick()
                       Console.WriteLine("stände rows " & fs.gridStände.RowCount & " ds " & (fs.gridStände.DataSource IsNot Nothing) & " cols " & fs.gridStände.ColumnCount & " add " & fs.gridStände.AllowUserToAddRows)
                       Type(fs.gridStände, 3, fs.gridStände.RowCount - 1, p.Item2)
                   Next
                   shown = Answering(Sub() fs.mybtnOK.Button1.PerformClick())
                   Console.WriteLine("ok " & String.Join(" // ", shown) & " disposed " & fs.IsDisposed)
                   Console.WriteLine("Stände: " & Rows("SELECT * FROM Zählerstände"))

                   shown = Answering(Sub() myfrmMain_Start.Zählerabrechnung())
                   Dim fa = Application.OpenForms.OfType(Of frmZähler_Abrechnung)().Single()
                   For Each r As DataGridViewRow In fa.DGridDatum.Rows
                       Console.WriteLine("datum row: " & String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) "" & CStr(c.Value))))
                   Next
                   Console.WriteLine("Stände: " & Rows("SELECT * FROM Zählerstände"))
                   fa.DGridDatum.CurrentCell = fa.DGridDatum(3, 1)
                   GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(fa.DGridDatum, {New DataGridViewCellEventArgs(3, 1)})
                   Console.WriteLine("selected meters " & fa.gridZähler.SelectedRows.Count)
                   shown = Answering(Sub() fa.btnSTART.PerformClick())
                   Console.WriteLine("start " & String.Join(" // ", shown))
                   Dim fl = Application.OpenForms.OfType(Of frmZähler_Abrechnungsliste)().Single()
                   Console.WriteLine(fl.Text)
                   For Each r As DataGridViewRow In fl.DGridAbrechnungen.Rows
                       Console.WriteLine("abr row: " & String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) "" & CStr(c.Value))))
                   Next
                   shown = Answering(Sub() fl.btnSavDel.PerformClick())
                   Console.WriteLine("save " & String.Join(" // ", shown))
                   Console.WriteLine("Abr: " & Rows("SELECT * FROM Zählerabrechnung"))
                   shown = Answering(Sub() fl.btnÜbernehmen.PerformClick())
                   Console.WriteLine("übern " & String.Join(" // ", shown))
                   fl.Close()
                   shown = Answering(Sub() myfrmMain_Start.LetzteAbrechnung())
                   fl = Application.OpenForms.OfType(Of frmZähler_Abrechnungsliste)().Single()
                   Console.WriteLine("cobox " & String.Join(",", fl.CoBox.Items.Cast(Of Object)))
                   fl.CoBox.SelectedIndex = 0
                   Console.WriteLine(fl.Text & " / " & fl.btnSavDel.Text)
                   For Each r As DataGridViewRow In fl.DGridAbrechnungen.Rows
                       Console.WriteLine("abr row: " & String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) "" & CStr(c.Value))))
                   Next
               End Sub)
    End Sub
End Class
Public Class StatScratchTests
    Private Shared Sub Dump(g As DataGridView, name As String)
        Console.WriteLine(name & ": " & String.Join(" | ", g.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText)))
        For Each r As DataGridViewRow In g.Rows
            Console.WriteLine("   " & String.Join(" | ", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) "" & CStr(If(IsDBNull(c.Value), "", c.Value)))))
        Next
    End Sub
    Private Shared Sub Member(mnr As Integer, name As String, ort As String, geb As Date, ein As Date, kto As Decimal)
        Dim rs As New ADODB.Recordset
        DBOpenADODBRecordSet(False, GloADOConn, rs, "SELECT * FROM Mitglieder", False)
        rs.AddNew()
        rs.Fields("MNr").Value = mnr
        rs.Fields("Nachname").Value = name
        rs.Fields("Ort").Value = ort
        rs.Fields("Geburtstag").Value = geb
        rs.Fields("Eintritt").Value = ein
        rs.Fields("BeitragKTO").Value = kto
        rs.Update()
        rs.Close()
    End Sub
    Public Sub TestStats()
        InMain(Sub()
                   NewFileDatabase()
                   SollIstFillBoth(True)
                   Member(2, "A", "Bonn", #5/1/1980#, #1/1/2015#, 10)
                   Member(3, "B", "Bonn", #5/1/1990#, #1/1/2020#, -20)
                   Member(4, "C", "Köln", #5/1/2000#, #1/1/2022#, 0)
                   Dim shown As List(Of String)
                   shown = Answering(Sub() myfrmMain_Start.Statistik2())
                   Console.WriteLine("S2 " & String.Join(" // ", shown))
                   Dim f2 = Application.OpenForms.OfType(Of frmStati_Beiträge)().Single()
                   Dump(f2.DataGrid, f2.Text)
                   f2.Close()

                   shown = Answering(Sub() myfrmMain_Start.Statistik1())
                   Console.WriteLine("S1 " & String.Join(" // ", shown))
                   Dim f1 = Application.OpenForms.OfType(Of frmStati_Mitgl)().Single()
                   Console.WriteLine("fields " & f1.coxField.Items.Count & " text " & f1.coxField.Text & " mz " & f1.labMZahl.Text)
                   f1.radDatenfeld.Checked = True
                   f1.coxField.SelectedItem = "Ort"
                   Dump(f1.dgridStatistic, f1.Text)
                   f1.radEntwicklung.Checked = True
                   Dump(f1.dgridStatistic, f1.Text)
                   f1.radZugehörig.Checked = True
                   Dump(f1.dgridStatistic, f1.Text)
                   f1.radAlter.Checked = True
                   Dump(f1.dgridStatistic, f1.Text)
                   f1.btnGrafic.PerformClick()
                   Console.WriteLine("chart " & String.Join(";", myfrmGrafik.MSChart.Series(0).Points.Select(Function(p) p.AxisLabel & "=" & p.YValues(0))))
                   f1.Close()

                   shown = Answering(Sub() myfrmMain_Start.Statistik3())
                   Console.WriteLine("S3 " & String.Join(" // ", shown))
                   Dim f3 = Application.OpenForms.OfType(Of frmStati_Pivot)().Single()
                   Console.WriteLine("row " & f3.coxFieldRow.Text & " col " & f3.coxFieldCol.Text & " dist " & f3.texDistance.Text)
                   f3.coxFieldRow.SelectedItem = "Ort"
                   f3.coxFieldCol.SelectedItem = "Geburtstag"
                   f3.texDistance.Text = "10"
                   Dump(f3.dgridPivot, f3.Text)
                   f3.Close()

                   shown = Answering(Sub() myfrmMain_Start.Statistik4())
                   Console.WriteLine("S4 " & String.Join(" // ", shown))
                   Dim f4 = Application.OpenForms.OfType(Of frmKB_Statistik)().Single()
                   Dump(f4.dgridStati, f4.Text)
                   f4.Close()
               End Sub)
    End Sub
End Class
Public Class AllgScratchTests
    Private Shared Function Rows(sql As String) As String
        Dim rs As New ADODB.Recordset
        DBOpenADODBRecordSet(True, GloADOConn, rs, sql, False)
        Dim lines As New List(Of String)
        Do While Not rs.EOF
            lines.Add(String.Join("|", Enumerable.Range(0, rs.Fields.Count).Select(Function(i) "" & rs.Fields(i).Value)))
            rs.MoveNext()
        Loop
        rs.Close()
        Return String.Join(";", lines)
    End Function
    Private Shared Function OpenFileAnswer(body As Action, target As String) As List(Of String)
        Dim shown As New List(Of String)
        Dim ticker As New Timer With {.Interval = 50}
        AddHandler ticker.Tick,
            Sub()
                For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x IsNot myfrmMain_Start AndAlso x.Modal AndAlso x.Visible AndAlso x.DialogResult = DialogResult.None).ToList()
                    If TypeOf f Is frmDatei_OpenFile Then
                        With CType(f, frmDatei_OpenFile)
                            .radLocal.Checked = True
                            .texDatabase.Text = target
                            .MyOK.Button1.PerformClick()
                        End With
                    Else
                        shown.Add(f.Text)
                        f.DialogResult = DialogResult.OK
                    End If
                Next
            End Sub
        ticker.Start()
        Try
            body()
        Finally
            ticker.Dispose()
        End Try
        Return shown
    End Function
    Public Sub TestStruktur()
        InMain(Sub()
                   Dim db = NewFileDatabase()
                   Answering(Sub() CallMain("AccessTreeList"))
                   Dim f = Application.OpenForms.OfType(Of frmAllg_Struktur)().Single()
                   Dim shown = OpenFileAnswer(Sub() f.btnOpen.PerformClick(), db)
                   Console.WriteLine("shown " & String.Join(" // ", shown))
                   For Each n As TreeNode In f.TreeView1.Nodes
                       Console.WriteLine(n.Text & " (" & n.Nodes.Count & "): " & String.Join(", ", n.Nodes.Cast(Of TreeNode).Take(40).Select(Function(x) x.Text & "[" & x.Nodes.Count & "]")))
                   Next
                   Dim mit = f.TreeView1.Nodes(2).Nodes.Cast(Of TreeNode).First(Function(x) x.Text = "Mitglieder")
                   For Each n As TreeNode In mit.Nodes
                       Console.WriteLine("  " & n.Text & ": " & String.Join(", ", n.Nodes.Cast(Of TreeNode).Take(8).Select(Function(x) x.Text)))
                   Next
                   f.TreeView1.SelectedNode = mit
                   If Environment.GetEnvironmentVariable("NODBL") = "" Then GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f.TreeView1, {EventArgs.Empty})
                   Dim t = Application.OpenForms.OfType(Of frmAllg_DBTable)().SingleOrDefault()
                   If t IsNot Nothing Then Console.WriteLine(t.Text & " rows " & t.dgridTable.RowCount & " cols " & t.dgridTable.ColumnCount & " " & CStr(t.dgridTable(1, 0).Value))
                   f.myCL.Button1.PerformClick()
                   Console.WriteLine("after close: " & GloDBLocalOrServer)
               End Sub)
    End Sub
    Public Sub TestRO()
        InMain(Sub()
                   Dim db = NewFileDatabase()
                   Console.WriteLine("version " & OptionGet("Version") & " / " & Application.ProductVersion)
                   Console.WriteLine("opts " & Rows("SELECT COUNT(*) FROM Optionen") & " file " & GloDBLocalOrServer)
                   Dim c2 As New ADODB.Connection
                   DBOpenMyADODBConn(c2, db)
                   Dim r2 = c2.Execute("SELECT COUNT(*) FROM Optionen")
                   Console.WriteLine("fresh conn count " & r2.Fields(0).Value)
                   r2.Close() : c2.Close()
                   FileSystem.SetAttr(db, FileAttribute.ReadOnly)
                   myfrmMain_Start.CloseDBase()
                   GloDBLocalOrServer = db
                   DBOpenMyADODBConn(GloADOConn, GloDBLocalOrServer)
                   Console.WriteLine("opts2 " & Rows("SELECT COUNT(*) FROM Optionen") & " file " & GloDBLocalOrServer & " " & OptionGet("Version"))
                   Try
                       myfrmMain_Start.DBaseOpen()
                   Catch ex As Exception
                       Console.WriteLine("open " & ex.Message & " version " & OptionGet("Version") & " file " & GloDBLocalOrServer)
                       Console.WriteLine(Rows("SELECT * FROM Optionen"))
                   End Try
                   Return
                   Dim shown = Answering(Sub() CallMain("DBFileRO"))
                   Console.WriteLine("shown " & String.Join(" // ", shown))
                   Console.WriteLine("attr " & File.GetAttributes(db).ToString() & " RO " & GloDBFileRO & " db " & GloDBLocalOrServer)
                   shown = Answering(Sub() CallMain("DBFileRO"))
                   Console.WriteLine("shown " & String.Join(" // ", shown))
                   Console.WriteLine("attr " & File.GetAttributes(db).ToString() & " RO " & GloDBFileRO & " db " & GloDBLocalOrServer)
                   shown = Answering(Sub() CallMain("ToolsReset"))
                   Console.WriteLine("shown " & String.Join(" // ", shown) & " setting " & GetSetting(Application.ProductName, "Parameter", "Tools", "x"))
               End Sub)
    End Sub
    Public Sub TestOptionen()
        InMain(Sub()
                   Dim db = NewFileDatabase()
                   Dim shown = Answering(Sub() CallMain("Optionen"))
                   Dim f = Application.OpenForms.OfType(Of frmAllg_Einstellungen)().Single()
                   Console.WriteLine("shown " & String.Join(" // ", shown) & " ok visible " & f.myOK.Visible & " csv " & f.teCSVChar.Text)
                   f.teCSVChar.Text = "|"
                   f.checkRed4.Checked = True
                   f.checkAuto.Checked = False
                   shown = Answering(Sub() f.myOK.Button1.PerformClick())
                   Console.WriteLine("shown " & String.Join(" // ", shown) & " disposed " & f.IsDisposed)
                   Console.WriteLine("csv " & GloCSVChar & " / " & GetSetting(Application.ProductName, "Parameter", "CSVChar", "x") & " red " & GloFunctionReduc & " / " & GetSetting(Application.ProductName, "Parameter", "FunktionenAus", "x"))
                   shown = Answering(Sub() myfrmMain_Start.Datenbankart(True))
                   Console.WriteLine("dbart " & String.Join(" // ", shown))
                   Answering(Sub() CallMain("Optionen"))
                   f = Application.OpenForms.OfType(Of frmAllg_Einstellungen)().Single()
                   Console.WriteLine("again csv " & f.teCSVChar.Text & " red4 " & f.checkRed4.Checked & " auto " & f.checkAuto.Checked)
                   f.Close()
               End Sub)
    End Sub
End Class
