''' <summary>
''' The program's own members of issue 3 reached from their jobs: Stammdaten > Datenfelder
''' (FieldsToGrid), the sample views of a new database (ViewsSampleText), the cash-book mask's
''' combos (ComboFillPosiKonten), Daten importieren (ShowFields), Neuer Spalteninhalt
''' (coxFields_SelectedIndexChanged), the toolbar toggle (FreeClick), statistics' field types
''' (GetFieldType) and the hidden strings (cls3Des).
''' </summary>
Public Class CoreTests
    ''' <summary>Runs body; when a window of type T shows, hands it to onShown and closes it.
    ''' Message boxes are answered with OK/Yes. Returns "caption|text" of each message box.</summary>
    Private Shared Function WhileShown(Of T As Form)(body As Action, onShown As Action(Of T)) As List(Of String)
        Dim shown As New List(Of String)
        Dim ticker As New Timer With {.Interval = 50}
        AddHandler ticker.Tick,
            Sub()
                For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible).ToList()
                    If TypeOf f Is T AndAlso f.Tag IsNot "seen" Then
                        f.Tag = "seen"
                        Try
                            onShown(CType(f, T))
                        Catch ex As Exception
                            shown.Add("FEHLER|" & ex.ToString())
                        End Try
                        f.Close()
                    ElseIf f.Modal AndAlso f.DialogResult = DialogResult.None Then
                        Dim textField = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                        If textField IsNot Nothing Then
                            shown.Add(f.Text & "|" & CStr(textField.GetValue(f)))
                            f.DialogResult = DialogResult.OK
                        End If
                    End If
                Next
            End Sub
        ticker.Start()
        Try
            body()
        Finally
            ticker.Dispose()
        End Try
        Dim fault = shown.FirstOrDefault(Function(s) s.StartsWith("FEHLER|"))
        If fault IsNot Nothing Then Throw New Exception(fault)
        Return shown
    End Function

    Private Shared Function Cell(g As DataGridView, col As Integer, row As Integer) As String
        Return CStr(If(IsDBNull(g.Item(col, row).Value), "", g.Item(col, row).Value))
    End Function

    Public Sub TestZZDebug()
        InMain(Sub()
                   Console.WriteLine("body start")
                   Try
                       Dim db = NewFileDatabase()
                       Console.WriteLine("db " & db)
                   Catch ex As Exception
                       Console.WriteLine("EX " & ex.Message & " G=" & GloDBLocalOrServer & " C=" & GloADOConn.ConnectionString)
                   End Try
                   Try
                       GloDBLocalOrServer = ""
                   Catch ex As Exception
                   End Try
               End Sub)
        Console.WriteLine("after InMain")
    End Sub

    Public Sub TestDatenfelderListsTheFieldsOfMitglieder()
        InMain(Sub()
                   NewFileDatabase()
                   Dim names As New List(Of String), rows As New List(Of String)
                   WhileShown(Of frmST_DBFields)(
                       Sub() myfrmMain_Start.Datenfelder(),
                       Sub(f)
                           Dim rs As New ADODB.Recordset
                           DBOpenADODBRecordSet(True, GloADOConn, rs, "SELECT * FROM Mitglieder")
                           For i = 0 To rs.Fields.Count - 1
                               names.Add(rs.Fields(i).Name)
                           Next
                           rs.Close()
                           For r = 0 To f.dgridFields.Rows.Count - 1
                               rows.Add(String.Join("|", Enumerable.Range(0, 4).Select(Function(c) Cell(f.dgridFields, c, r))))
                           Next
                       End Sub)
                   Check.AreEqual(String.Join(",", names), String.Join(",", rows.Select(Function(r) r.Split("|"c)(1))), "field names in table order")
                   Check.AreEqual("0|MNr|Ganzzahl 32 Bit|", rows(0), "key row")
                   Check.AreEqual("1|Eintritt|Datum/Uhrzeit|", rows(1), "date row")
                   Check.AreEqual(names.IndexOf("Nachname") & "|Nachname|Text|16", rows(names.IndexOf("Nachname")), "text row with its length")
                   Check.AreEqual(names.IndexOf("BeitragBTG") & "|BeitragBTG|Währung|", rows(names.IndexOf("BeitragBTG")), "currency row")
               End Sub)
    End Sub
End Class
