''' <summary>
''' The windows of issue 3 reached from their jobs: frm_RecordsGrid (Mitglieder > Logbuch, Externe
''' Tabellen, the e-mail log), frmTextEditor (a memo field of Mitglieder > Eingabemaske), frm_Datenschutz
''' (Hilfe > Datenschutzhinweise).
''' </summary>
Public Class FormsTests
    ''' <summary>The cells of the grid's rows, one "a|b|c" per row.</summary>
    Private Shared Function GridRows(f As frm_RecordsGrid) As List(Of String)
        ' The grid's empty new-row placeholder is skipped, and DBNull cells become "". A row with
        ' ID 1 and Ort Köln, for example, becomes "1|Köln".
        Return f.MyGridRecord.DataGrid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).
            Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) CStr(If(IsDBNull(c.Value), "", c.Value))))).ToList()
    End Function

    ''' <summary>Runs body; hands the text editor to onEditor (which closes it) and answers every
    ''' message box with No. Returns the captions of the modal windows in order.</summary>
    Private Shared Function WithEditor(body As Action, onEditor As Action(Of frmTextEditor)) As List(Of String)
        Dim shown As New List(Of String)
        Ticking(Sub()
                    ' Only visible modal windows other than the main form that are still undecided
                    ' are handled. A window that onEditor leaves open would therefore be recorded
                    ' again on the next tick.
                    For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x IsNot myfrmMain_Start AndAlso x.Modal AndAlso x.Visible AndAlso x.DialogResult = DialogResult.None).ToList()
                        shown.Add(f.Text)
                        If TypeOf f Is frmTextEditor Then
                            onEditor(CType(f, frmTextEditor))
                        Else
                            ' Setting DialogResult closes the modal window with the answer No.
                            f.DialogResult = DialogResult.No
                        End If
                    Next
                End Sub, body)
        Return shown
    End Function

    Public Sub TestLogbuchMenuShowsLogbuchRows()
        InMain(Sub()
                   NewFileDatabase()
                   AsAfterOpen()
                   LogbuchWrite("Mitglieder", "N", 7, "Muster, Erika", "Nachname", "", "Muster")
                   myfrmMain_Start.LogbuchMenu.PerformClick()
                   Dim f = Application.OpenForms.OfType(Of frm_RecordsGrid)().Single()
                   Check.AreEqual("Logbuch", f.Text, "caption")
                   Dim rows = GridRows(f)
                   Check.AreEqual(1, rows.Count, String.Join(vbLf, rows))
                   ' The row must contain "|N|" and end with the written fields, so N and the
                   ' fields after it are not the first column.
                   Check.IsTrue(rows(0).Contains("|N|") AndAlso rows(0).EndsWith("|7|Muster, Erika|Nachname||Muster"), rows(0))
                   ' The grid's cancel button closes the window.
                   f.MyGridRecord.btnCancel.Button1.PerformClick()
                   ' IsDisposed proves that the cancel button closed the window rather than only
                   ' hiding it.
                   Check.IsTrue(f.IsDisposed, "closed")
               End Sub)
    End Sub

    Public Sub TestExterneTabelleShowsItsRows()
        InMain(Sub()
                   NewFileDatabase()
                   ' The table name starts with "#", which is how the Externe Tabellen entry is
                   ' found below.
                   GloADOConn.Execute("CREATE TABLE [#Adressen] (ID INTEGER, Ort VARCHAR(30))")
                   Dim rs As New ADODB.Recordset
                   DBOpenADODBRecordSet(False, GloADOConn, rs, "SELECT * FROM [#Adressen]")
                   rs.AddNew()
                   rs.Fields("ID").Value = 1
                   rs.Fields("Ort").Value = "Köln"
                   rs.Update()
                   rs.Close()
                   ' AsAfterOpen comes after the table is created so that the menu lists it.
                   AsAfterOpen()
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
                   AsAfterOpen()
                   Dim rs As New ADODB.Recordset
                   DBOpenADODBRecordSet(False, GloADOConn, rs, "SELECT * FROM EMailsLog")
                   rs.AddNew()
                   ' Fields are set by position, 1 holding a date and 2 an address. The grid check
                   ' then looks for the address between separators.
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

    ''' <summary>Mitglieder > Eingabemaske, double click on the memo field Bemerkung: the editor
    ''' shows the field's text; OK hands the edited text back to the field, Cancel keeps it.</summary>
    Public Sub TestMemoFieldEditedInTextEditor()
        InMain(Sub()
                   NewFileDatabase()
                   AsAfterOpen()
                   myfrmMain_Start.DBMaskeMenu.PerformClick()
                   Dim f = Application.OpenForms.OfType(Of frmMG_Maske)().Single()
                   f.chUpdate.CheckState = CheckState.Checked ' as a click: Mono's Checked setter raises no CheckStateChanged
                   ' Every control is collected recursively, because the memo textbox sits inside
                   ' nested containers.
                   Dim all As New List(Of Control)
                   Dim collect As Action(Of Control) = Sub(c)
                                                           all.Add(c)
                                                           For Each k As Control In c.Controls
                                                               collect(k)
                                                           Next
                                                       End Sub
                   collect(f)
                   Dim memo = all.OfType(Of MyTextbox)().Single(Function(t) t.MyFormat = "Memo")
                   memo.MyText = "Zeile 1" & vbCrLf & "Zeile 2"
                   ' OnDoubleClick is protected, so it is invoked through reflection on the inner
                   ' TextBox1 to raise the same event a real double click would.
                   Dim doubleClick = Sub() GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(memo.TextBox1, {EventArgs.Empty})
                   Dim seen = ""
                   Dim editable = False
                   ' In the first round the text is changed and then cancelled, so the field must
                   ' keep its original text.
                   Dim shown = WithEditor(doubleClick,
                                          Sub(ed)
                                              seen = ed.teText.Text
                                              editable = ed.myOK.Visible AndAlso Not ed.teText.ReadOnly
                                              ed.teText.Text = "verworfen"
                                              ed.myCL.Button1.PerformClick()
                                          End Sub)
                   Check.IsTrue(editable, "editable")
                   ' Exactly one caption means no other modal window appeared around the editor.
                   Check.AreEqual("Texteditor", String.Join(";", shown), "one editor")
                   Check.AreEqual("Zeile 1" & vbCrLf & "Zeile 2", seen, "editor shows the field")
                   Check.AreEqual("Zeile 1" & vbCrLf & "Zeile 2", memo.MyText, "kept after cancel")
                   ' In the second round the change is confirmed with OK and must reach the field.
                   WithEditor(doubleClick,
                              Sub(ed)
                                  ed.teText.Text = "Zeile 1" & vbCrLf & "geändert"
                                  ed.myOK.Button1.PerformClick()
                              End Sub)
                   Check.AreEqual("Zeile 1" & vbCrLf & "geändert", memo.MyText, "handed back")
                   ' The update box is cleared before closing, and the mask is closed with accept
                   ' set to False.
                   f.chUpdate.CheckState = CheckState.Unchecked
                   Answering(Sub() f.Close(), accept:=False)
               End Sub)
    End Sub

    ''' <summary>Datei > Daten exportieren as text: the editor shows the exported rows read-only
    ''' before the question whether to save them.</summary>
    Public Sub TestTextExportShownInTextEditor()
        InMain(Sub()
                   NewFileDatabase()
                   AsAfterOpen()
                   myfrmMain_Start.ExportMenu.PerformClick()
                   Dim f = Application.OpenForms.OfType(Of frmDatei_DatenExport)().Single()
                   ' radDB selects the database and radDFormTXT selects text output.
                   f.radDB.Checked = True
                   f.radDFormTXT.Checked = True
                   Dim seen = ""
                   Dim viewOnly = False
                   Dim shown = WithEditor(Sub() f.btnOK.Button1.PerformClick(),
                                          Sub(ed)
                                              seen = ed.teText.Text
                                              viewOnly = ed.teText.ReadOnly AndAlso Not ed.myOK.Visible
                                              ed.myCL.Button1.PerformClick()
                                          End Sub)
                   Check.IsTrue(viewOnly, "read-only")
                   ' The captions must come in this order: the editor, then the save question.
                   Check.AreEqual("Texteditor;Serienbriefdatei", String.Join(";", shown), "editor, then the question")
                   Dim lines = seen.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                   ' The editor text must hold exactly two non-empty lines. The first is a header
                   ' starting with MNr and the separator GloCSVChar, and the second is a data row
                   ' containing Mustermann.
                   Check.IsTrue(lines.Length = 2 AndAlso lines(0).StartsWith("MNr" & GloCSVChar) AndAlso lines(1).Contains("Mustermann"), seen)
                   f.Close()
               End Sub)
    End Sub

    Public Sub TestDatenschutzhinweiseShowsNotice()
        InMain(Sub()
                   myfrmMain_Start.DatenschutzhinweiseMenu.PerformClick()
                   Dim f = Application.OpenForms.OfType(Of frm_Datenschutz)().Single()
                   Check.AreEqual("Datenschutzhinweise", f.Text, "caption")
                   ' The notice must be read-only and mention DSGVO.
                   Check.IsTrue(f.teHinweise.ReadOnly AndAlso f.teHinweise.Text.Contains("DSGVO"), f.teHinweise.Text)
                   f.myCL.Button1.PerformClick()
                   Check.IsTrue(f.IsDisposed, "closed")
               End Sub)
    End Sub

    ''' <summary>Links, mail addresses and files go to the desktop's opener: Zum Autor's link and
    ''' mail address, an attachment opened in Anlagen (through the Explorer stand-in) and a member's
    ''' web and mail fields in the mask. A recording xdg-open stands first on the PATH.</summary>
    Public Sub TestLinksAndFilesReachTheDesktopOpener()
        ' RecordOpener puts a recording xdg-open first on the PATH. OpenerCalls returns the calls
        ' it has recorded, as text.
        Dim calls = RecordOpener()
        Dim expected As New List(Of String)
        ' Runs click and checks that xdg-open is called with arg.
        Dim opens = Sub(click As Action, arg As String)
                        click()
                        expected.Add(arg)
                        ' All expected arguments so far are compared each time, so a missing or
                        ' extra earlier call also fails here.
                        Check.AreEqual(String.Join(vbLf, expected), OpenerCalls(calls, expected.Count), "xdg-open")
                    End Sub
        InMain(Sub()
                   Dim db = NewFileDatabase()
                   AsAfterOpen(externalTables:=False)
                   myfrmMain_Start.AutorMenu.PerformClick()
                   Dim autor = Application.OpenForms.OfType(Of frmHelp_Autor)().Single()
                   opens(Sub() Raise(autor.laLink, "OnClick"), autor.laLink.Text)
                   opens(Sub() Raise(autor.laMail, "OnClick"), "mailto:" & autor.laMail.Text & "?Subject=CyviVan 3.6.2")
                   autor.Close()

                   ' The receipts' folder is the default one, {DB-Pfad}Belege\.
                   Dim belege = Path.Combine(Path.GetDirectoryName(db), "Belege") & "/"
                   Directory.CreateDirectory(belege)
                   File.WriteAllText(belege & "Beleg 1.pdf", "")
                   ' The attachment row is tied to the smallest Kassenbuch ID, and frmAnlagen is
                   ' opened for that same ID.
                   Dim id = Scalar("SELECT MIN(ID) FROM Kassenbuch")
                   AddRow("AnlKassenbuch", "RelaID", id, "Anlage", "Beleg 1.pdf")
                   opens(Sub() WhileShown(Of frmAnlagen)(Sub() Call New frmAnlagen().Start(id, "Kassenbuch"), Sub(f) f.btnOpen.PerformClick()), belege & "Beleg 1.pdf")

                   ' Every member gets these values, so the mask shows them on whichever record it
                   ' opens.
                   GloADOConn.Execute("UPDATE Mitglieder SET WWW='www.example.org', EMail1='erika@example.org'")
                   myfrmMain_Start.DBMaskeMenu.PerformClick()
                   Dim mask = Application.OpenForms.OfType(Of frmMG_Maske)().Single()
                   ' A field is found by its current text. First takes the first textbox that
                   ' holds that text.
                   Dim field = Function(value As String) AllControls(mask).OfType(Of MyTextbox)().First(Function(t) t.MyText = value).TextBox1
                   opens(Sub() Raise(field("www.example.org"), "OnClick"), "www.example.org")
                   ' Without a chosen template, the mail field opens a mailto link with a fixed
                   ' subject and a body that asks for a template.
                   opens(Sub() Raise(field("erika@example.org"), "OnClick"), "mailto:erika@example.org?Subject=Mail ohne Vorlage&Body=Bitte wählen Sie eine E-Mail Vorlage aus!")
               End Sub)
    End Sub
End Class
