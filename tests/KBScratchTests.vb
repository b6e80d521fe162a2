Public Class KBScratchTests
    Public Sub TestVariants()
        InMain(Sub()
                   NewFileDatabase()
                   Answering(Sub() myfrmMain_Start.DruckKassenbuch())
                   Dim f = Application.OpenForms.OfType(Of frmKB_Print)().Single()
                   For Each r In {f.radKonten, f.radPositionen, f.radPosKto, f.radHPlan}
                       r.Checked = True
                       Dim printed = False
                       AddHandler f.PrintDocument1.EndPrint, Sub() printed = True
                       AddHandler f.PrintDocHPlan.EndPrint, Sub() printed = True
                       Dim shown As New List(Of String)
                       Dim t As New Timer With {.Interval = 100}
                       AddHandler t.Tick, Sub()
                                              For Each x In Application.OpenForms.Cast(Of Form)().Where(Function(y) y.Modal AndAlso y.Visible).ToList()
                                                  Dim tf = x.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                                  If tf IsNot Nothing Then shown.Add(CStr(tf.GetValue(x))) : x.DialogResult = DialogResult.OK
                                                  If tf Is Nothing AndAlso printed Then x.DialogResult = DialogResult.Cancel
                                              Next
                                          End Sub
                       t.Start()
                       Try
                           f.btnPreview.PerformClick()
                       Catch ex As Exception
                           Console.WriteLine("EXC " & r.Name & ex.ToString())
                       End Try
                       t.Dispose()
                       Console.WriteLine("VAR " & r.Name & " printed=" & printed & " msgs=" & String.Join("//", shown))
                   Next
               End Sub)
    End Sub
End Class
