''' <summary>
''' The windows that work through System.Data.OleDb (the stand-in in stubs/OleDb.vb): Zähler >
''' "Zählertypen und Tarife" on a file and on the server, Mitglieder > "Mitgliedertabelle", and
''' the reference tables of Allgemein > "BLZ, BIC, PLZ, ONKZ, Länder".
''' </summary>
Public Class OleDbTests
    ''' <summary>A menu item as a click reaches it, enabled as SetMenueEnabled does with a database open.</summary>
    Private Shared Sub Click(item As ToolStripMenuItem)
        item.Enabled = True
        item.PerformClick()
    End Sub

    ''' <summary>The grid's rows as shown, columns from first on, "a|b;c|d".</summary>
    Private Shared Function Shown(g As DataGridView, first As Integer, count As Integer) As String
        Return String.Join(";", g.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).
            Select(Function(r) String.Join("|", Enumerable.Range(first, count).Select(Function(i) CStr(r.Cells(i).Value)))))
    End Function

    ''' <summary>Types text into a cell and leaves the row, as a user does.</summary>
    Private Shared Sub TypeInto(g As DataGridView, col As Integer, row As Integer, text As String)
        g.CurrentCell = g(col, row)
        g.BeginEdit(True)
        g.EditingControl.Text = text
        g.EndEdit()
        g.CurrentCell = g(col, If(row = 0, 1, 0))
    End Sub

    ''' <summary>Zähler > Zählertypen und Tarife twice: each time the stored types are shown, a new
    ''' row is added and saved with OK (the first proposed as "Wasser", later ones as "??????").</summary>
    Private Shared Sub TarifeShowsAndSavesNewRows()
        For Each proposed In {"Wasser", "??????"}
            Dim before = Rows("SELECT Typ, PreisProEinheit, PreisProTag, Steuer FROM Zählertypen ORDER BY ID")
            Click(myfrmMain_Start.ZählerTarifMenu)
            Dim f = Application.OpenForms.OfType(Of frmZähler_Tarife)().Single()
            Check.AreEqual(before, Shown(f.dgridZählertypen, 1, 4), "rows shown")
            f.btnNewRow.PerformClick()
            Dim messages = Answering(Sub() f.mybtnOK.Button1.PerformClick())
            Check.AreEqual("", String.Join(",", messages), "messages on OK")
            Check.IsTrue(f.IsDisposed, "closed by OK")
            Dim stored = Rows("SELECT Typ, PreisProEinheit, Steuer FROM Zählertypen ORDER BY ID").Split(";"c)
            Check.AreEqual(before.Split(";"c).Where(Function(r) r <> "").Count() + 1, stored.Length, "row count")
            Dim added = stored.Last().Split("|"c)
            Check.AreEqual(proposed & "|0,2|1", added(0) & "|" & CDbl(added(1)) & "|" & added(2), "stored")
        Next
    End Sub

    Public Sub TestTarifeOnFileDatabase()
        InMain(Sub()
                   NewFileDatabase()
                   TarifeShowsAndSavesNewRows()
                   myfrmMain_Start.CloseDBase()
               End Sub)
    End Sub

    Public Sub TestTarifeOnServerDatabase()
        InMain(Sub()
                   NewServerDatabase() ' InMain drops it at the end
                   TarifeShowsAndSavesNewRows()
                   myfrmMain_Start.CloseDBase()
               End Sub)
    End Sub

    ''' <summary>A new file database with a second member besides the seed one (added as the
    ''' member mask adds one), shown by Mitglieder > Mitgliedertabelle.</summary>
    Private Shared Function OpenMemberTable() As frmDB_DataGrid
        NewFileDatabase()
        AddRow("Mitglieder", "MNr", 2, KEYFIELDNAMES(KF_EIN), Today, KEYFIELDNAMES(KF_NAC), "Zöllner", "Merker", False)
        Click(myfrmMain_Start.DBTabelleMenu)
        Return Application.OpenForms.OfType(Of frmDB_DataGrid)().Single()
    End Function

    ''' <summary>Mitglieder > Mitgliedertabelle: a surname typed into the grid is in the table after OK.</summary>
    Public Sub TestMemberTableSavesEditedCell()
        InMain(Sub()
                   Dim f = OpenMemberTable()
                   Dim g = f.DGridDB
                   Dim col = g.Columns(KEYFIELDNAMES(KF_NAC)).Index
                   Check.AreEqual("Mustermann", CStr(g(col, 0).Value), "seed member shown")
                   TypeInto(g, col, 0, "Musterfrau")
                   Dim messages = Answering(Sub() f.myOK.Button1.PerformClick())
                   Check.AreEqual("Update der Datenbank|Die Tabellenänderungen wurden in die Datenbank übernommen.", String.Join(",", messages), "message")
                   Check.AreEqual("Musterfrau", Rows("SELECT " & KEYFIELDNAMES(KF_NAC) & " FROM Mitglieder WHERE MNr = 1"), "stored")
                   f.Close()
                   myfrmMain_Start.CloseDBase()
               End Sub)
    End Sub

    ''' <summary>
    ''' Allgemein > BLZ…, "bearbeiten": the reference table opens with the rows of the file, and a
    ''' bank name changed there is saved to it (on a copy of the shipped file).
    ''' </summary>
    Public Sub TestReferenceTableOpensAndSaves()
        InMain(Sub()
                   Dim shipped = Path.Combine(Application.StartupPath, "TaltaNoKENNZ.accdb")
                   Check.IsTrue(File.Exists(shipped), "reference database beside the exe")
                   GloKENNZFile = Path.Combine(TempDir(), "TaltaNoKENNZ.accdb")
                   File.Copy(shipped, GloKENNZFile)
                   Dim kennz As New ADODB.Connection
                   DBOpenMyADODBConn(kennz, GloKENNZFile)
                   Dim before = Rows("SELECT BLZ, Bank FROM BankDE ORDER BY ID", kennz)
                   Check.IsTrue(before.Contains(";"), "at least two banks: " & before)

                   Click(myfrmMain_Start.KennzahlenMenu)
                   Dim lz = Application.OpenForms.OfType(Of frmAllg_Leitzahl)().Single()
                   Dim failure As Exception = Nothing, messages As List(Of String) = Nothing, result As DialogResult
                   Dim ticker As New Timer With {.Interval = 50}
                   AddHandler ticker.Tick,
                       Sub()
                           Dim f = Application.OpenForms.OfType(Of frmAllg_LZTabelle)().FirstOrDefault(Function(x) x.Visible)
                           If f Is Nothing Then Exit Sub
                           ticker.Stop()
                           Try
                               Check.AreEqual("Bankleitzahlen von Deutschland", f.Text, "headline")
                               Check.AreEqual(before, Shown(f.dgridLZ, 1, 2), "rows shown")
                               TypeInto(f.dgridLZ, 2, 0, "Geänderte Bank")
                               messages = Answering(Sub() f.MyOK.Button1.PerformClick())
                               result = f.DialogResult
                           Catch ex As Exception
                               failure = ex
                           End Try
                           f.Close()
                       End Sub
                   ticker.Start()
                   lz.btnEdit.PerformClick()
                   ticker.Dispose()
                   If failure IsNot Nothing Then Throw failure
                   Check.IsTrue(messages.Contains("Update der Datenbank|Änderungen sind übernommen."), "message: " & String.Join(",", messages))
                   Check.AreEqual(DialogResult.Yes, result, "dialog result")
                   Dim first = before.Split(";"c)(0).Split("|"c)(0)
                   Check.AreEqual(first & "|Geänderte Bank", Rows("SELECT BLZ, Bank FROM BankDE ORDER BY ID", kennz).Split(";"c)(0), "stored")
                   kennz.Close()
                   lz.Close()
               End Sub)
    End Sub
End Class
