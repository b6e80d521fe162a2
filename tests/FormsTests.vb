''' <summary>
''' The windows of issue 3 reached from their jobs: frm_RecordsGrid (Mitglieder > Logbuch, Externe
''' Tabellen, the e-mail log), frmTextEditor (Datei > Drucken's list description), frm_Datenschutz
''' (Hilfe > Datenschutzhinweise) and frm_MessageboxWithLink (ADODB error 3706).
''' </summary>
Public Class FormsTests
    ''' <summary>What DBaseOpen does after its check and after the status bar: the menus and the
    ''' "#" tables of Externe Tabellen.</summary>
    Private Shared Sub MenusAsAfterOpen()
        Dim cat As New ADOX.Catalog
        cat.ActiveConnection = GloADOConn
        myfrmMain_Start.Menu_ExterneTabellen(cat)
        CallMain("SetMenueEnabled", True)
    End Sub

    ''' <summary>The cells of the grid's rows, one "a|b|c" per row.</summary>
    Private Shared Function GridRows(f As frm_RecordsGrid) As List(Of String)
        Return f.MyGridRecord.DataGrid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).
            Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) CStr(If(IsDBNull(c.Value), "", c.Value))))).ToList()
    End Function

    ''' <summary>Runs body; hands the text editor to onEditor (which closes it) and answers every
    ''' message box with Yes. Returns the captions of the modal windows in order.</summary>
    Private Shared Function WithEditor(body As Action, onEditor As Action(Of frmTextEditor)) As List(Of String)
        Dim shown As New List(Of String)
        Dim ticker As New Timer With {.Interval = 50}
        AddHandler ticker.Tick,
            Sub()
                For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso x.Visible AndAlso x.DialogResult = DialogResult.None).ToList()
                    shown.Add(f.Text)
                    If TypeOf f Is frmTextEditor Then
                        onEditor(CType(f, frmTextEditor))
                    Else
                        f.DialogResult = DialogResult.Yes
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

    Public Sub TestLogbuchMenuShowsLogbuchRows()
        InMain(Sub()
                   NewFileDatabase()
                   MenusAsAfterOpen()
                   LogbuchWrite("Mitglieder", "N", 7, "Muster, Erika", "Nachname", "", "Muster")
                   myfrmMain_Start.LogbuchMenu.PerformClick()
                   Dim f = Application.OpenForms.OfType(Of frm_RecordsGrid)().Single()
                   Check.AreEqual("Logbuch", f.Text, "caption")
                   Dim rows = GridRows(f)
                   Check.AreEqual(1, rows.Count, String.Join(vbLf, rows))
                   Check.IsTrue(rows(0).Contains("|N|") AndAlso rows(0).EndsWith("|7|Muster, Erika|Nachname||Muster"), rows(0))
                   ' The grid's cancel button closes the window.
                   f.MyGridRecord.btnCancel.Button1.PerformClick()
                   Check.IsTrue(f.IsDisposed, "closed")
               End Sub)
    End Sub

    Public Sub TestExterneTabelleShowsItsRows()
        InMain(Sub()
                   NewFileDatabase()
                   GloADOConn.Execute("CREATE TABLE [#Adressen] (ID INTEGER, Ort VARCHAR(30))")
                   Dim rs As New ADODB.Recordset
                   DBOpenADODBRecordSet(False, GloADOConn, rs, "SELECT * FROM [#Adressen]")
                   rs.AddNew()
                   rs.Fields("ID").Value = 1
                   rs.Fields("Ort").Value = "Köln"
                   rs.Update()
                   rs.Close()
                   MenusAsAfterOpen()
                   Dim item = myfrmMain_Start.ExterneTabellenMenu.DropDownItems.Cast(Of ToolStripItem)().Single(Function(i) i.Text.StartsWith("#"))
                   item.PerformClick()
                   Dim f = Application.OpenForms.OfType(Of frm_RecordsGrid)().Single()
                   Check.AreEqual("#Adressen", f.Text, "caption")
                   Check.AreEqual("1|Köln", String.Join(vbLf, GridRows(f)), "rows")
                   f.Close()
               End Sub)
    End Sub

    Public Sub TestEMailLogButtonShowsEMailsLog()
        InMain(Sub()
                   NewFileDatabase()
                   MenusAsAfterOpen()
                   Dim rs As New ADODB.Recordset
                   DBOpenADODBRecordSet(False, GloADOConn, rs, "SELECT * FROM EMailsLog")
                   rs.AddNew()
                   rs.Fields(1).Value = New Date(2026, 3, 1)
                   rs.Fields(2).Value = "erika@beispiel.example"
                   rs.Update()
                   rs.Close()
                   myfrmMain_Start.MailSendenMenu.PerformClick()
                   Dim mail = Application.OpenForms.OfType(Of frmDatei_EMail)().Single()
                   mail.btnEMailLog.PerformClick()
                   Dim f = Application.OpenForms.OfType(Of frm_RecordsGrid)().Single()
                   Check.AreEqual("EMailsLog", f.Text, "caption")
                   Dim rows = GridRows(f)
                   Check.IsTrue(rows.Count = 1 AndAlso rows(0).Contains("|erika@beispiel.example|"), String.Join(vbLf, rows))
                   f.Close()
                   mail.Close()
               End Sub)
    End Sub

    ''' <summary>Datei > Drucken, "Listenbeschreibung": the editor shows the stored list and hands
    ''' the edited text back, which is stored after the question; Cancel leaves it as it was.</summary>
    Public Sub TestListDescriptionEditedInTextEditorIsStored()
        InMain(Sub()
                   NewFileDatabase()
                   MenusAsAfterOpen()
                   myfrmMain_Start.DruckLMenu.PerformClick()
                   Dim f = Application.OpenForms.OfType(Of frmDruck)().Single()
                   Dim listName = CStr(f.lisStoredListen.Items(0))
                   Answering(Sub() f.lisStoredListen.SelectedIndex = 0)
                   Dim stored = Function()
                                    Dim r As New ADODB.Recordset
                                    DBOpenADODBRecordSet(True, GloADOConn, r, "SELECT * FROM Listen")
                                    Do Until CStr(r.Fields(0).Value) = listName
                                        r.MoveNext()
                                    Loop
                                    Dim t = CStr(r.Fields(1).Value)
                                    r.Close()
                                    Return t
                                End Function
                   Dim before = stored()
                   Dim seen = ""
                   ' Cancel: nothing is asked and nothing stored.
                   Dim shown = WithEditor(Sub() f.btnListenbeschreibung.PerformClick(),
                                          Sub(ed)
                                              seen = ed.teText.Text
                                              ed.teText.Text = "verworfen"
                                              ed.myCL.Button1.PerformClick()
                                          End Sub)
                   Check.AreEqual(before, seen, "editor shows the description")
                   Check.AreEqual("Texteditor", String.Join(";", shown), "cancel asks nothing")
                   Check.AreEqual(before, stored(), "unchanged after cancel")
                   ' OK with a changed text: asked, stored.
                   Dim edited = before.Replace("[Liste]", "[Liste]" & vbCrLf & "FFix;OPosX=12;OPosY=4;OWidt=153;OHeig=21;FName=Arial;FAlig=0;FSize=9,75;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Geändert")
                   shown = WithEditor(Sub() f.btnListenbeschreibung.PerformClick(),
                                      Sub(ed)
                                          Check.IsTrue(ed.myOK.Visible AndAlso Not ed.teText.ReadOnly, "editable")
                                          ed.teText.Text = edited
                                          ed.myOK.Button1.PerformClick()
                                      End Sub)
                   Check.AreEqual("Texteditor;Listenbeschreibung geändert!", String.Join(";", shown.Take(2)), String.Join(";", shown))
                   Check.AreEqual(edited, stored(), "stored")
                   f.Close()
               End Sub)
    End Sub

    Public Sub TestDatenschutzhinweiseShowsNotice()
        InMain(Sub()
                   myfrmMain_Start.DatenschutzhinweiseMenu.PerformClick()
                   Dim f = Application.OpenForms.OfType(Of frm_Datenschutz)().Single()
                   Check.AreEqual("Datenschutzhinweise", f.Text, "caption")
                   Check.IsTrue(f.teHinweise.ReadOnly AndAlso f.teHinweise.Text.Contains("DSGVO"), f.teHinweise.Text)
                   f.myCL.Button1.PerformClick()
                   Check.IsTrue(f.IsDisposed, "closed")
               End Sub)
    End Sub

    ''' <summary>A file type without an OLE DB provider: DBOpenMyADODBConn shows the message with the
    ''' download link instead of raising.</summary>
    Public Sub TestProviderNotFoundShowsMessageWithLink()
        InMain(Sub()
                   Dim conn As New ADODB.Connection
                   Dim shown = Answering(Sub() DBOpenMyADODBConn(conn, Path.Combine(TempDir(), "Verein.dbf")))
                   Check.AreEqual("Fehler in der ADODB-Connection|frm_MessageboxWithLink", String.Join(vbLf, shown))
                   Check.AreEqual(0, conn.State, "closed")
               End Sub)
    End Sub
End Class
