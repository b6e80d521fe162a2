Imports System.ComponentModel
Imports System.Reflection

''' <summary>Each form and user control builds from its .resx: layout, captions, images.</summary>
Public Class ResourceTests
    Public Sub TestEveryFormBuildsFromItsResources()
        BehindStartChecks()
        Dim problems As New List(Of String)
        Dim built = 0
        For Each t In GetType(Programm_Start).Assembly.GetTypes().Where(Function(x) GetType(ContainerControl).IsAssignableFrom(x) AndAlso Not x.IsAbstract AndAlso x.GetConstructor(Type.EmptyTypes) IsNot Nothing)
            Dim c As Control
            Try
                c = CType(Activator.CreateInstance(t), Control)
            Catch ex As TargetInvocationException
                Dim e = ex.InnerException
                ' Only resource faults count here; a form that fails for another reason is named.
                If TypeOf e Is Resources.MissingManifestResourceException OrElse e.StackTrace.Contains("ApplyResources") OrElse e.StackTrace.Contains("ResourceManager") Then
                    problems.Add(t.Name & ": " & e.Message)
                Else
                    Console.WriteLine("  (" & t.Name & " not built: " & e.GetType().Name & " " & e.Message & ")")
                End If
                Continue For
            End Try
            built += 1
            CheckLayout(c, New ComponentResourceManager(t), t.Name, problems)
            c.Dispose()
        Next
        Console.WriteLine("  " & built & " forms and controls built")
        Check.AreEqual("", String.Join(Environment.NewLine, problems), "resource problems")
    End Sub

    ' Controls placed by the resx: inside their parent, with a size, not overlapping a sibling
    ' that the resx places too, and captioned where a caption is shown.
    Private Sub CheckLayout(parent As Control, res As ComponentResourceManager, path As String, problems As List(Of String))
        Dim placed = parent.Controls.Cast(Of Control)().Where(Function(k) Not String.IsNullOrEmpty(k.Name) AndAlso TypeOf res.GetObject(k.Name & ".Location") Is Point).ToList()
        For Each k In placed
            Dim r = k.Bounds
            If r.Width <= 0 OrElse r.Height <= 0 OrElse r.Right > parent.ClientSize.Width OrElse r.Bottom > parent.ClientSize.Height Then problems.Add(path & "/" & k.Name & " " & r.ToString() & " outside " & parent.ClientSize.ToString())
            If (TypeOf k Is Label OrElse TypeOf k Is ButtonBase OrElse TypeOf k Is GroupBox) AndAlso k.Text = "" AndAlso Not TypeOf parent Is UserControl Then problems.Add(path & "/" & k.Name & " has no caption")
            For Each o In placed
                If o IsNot k AndAlso String.CompareOrdinal(o.Name, k.Name) > 0 AndAlso o.Bounds.IntersectsWith(r) Then problems.Add(path & "/" & k.Name & " overlaps " & o.Name)
            Next
        Next
        For Each k In parent.Controls.Cast(Of Control)().Where(Function(x) Not TypeOf x Is UserControl)
            CheckLayout(k, res, path & "/" & k.Name, problems)
        Next
    End Sub
End Class
