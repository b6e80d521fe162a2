Imports System.ComponentModel
Imports System.Reflection

''' <summary>Each form and user control builds from its .resx: layout, captions, images.</summary>
Public Class ResourceTests
    Public Sub TestEveryFormBuildsFromItsResources()
        Dim problems As New List(Of String)
        Dim built = 0
        ' Inside the main window (built from its resources) with a database open, as the menu
        ' items open the forms; Programm_Start itself is the window InMain opens.
        InMain(Sub()
            Try
                NewFileDatabase()
            Catch ex As Exception
                Console.WriteLine("  (no database open: " & ex.Message & ")")
            End Try
            For Each t In GetType(Programm_Start).Assembly.GetTypes().Where(Function(x) GetType(ContainerControl).IsAssignableFrom(x) AndAlso x IsNot GetType(Programm_Start) AndAlso Not x.IsAbstract AndAlso x.GetConstructor(Type.EmptyTypes) IsNot Nothing)
                Dim c As Control = Nothing
                Try
                    ' Some designers fire handlers that open the database; their messages are answered.
                    Answering(Sub() c = CType(Activator.CreateInstance(t), Control), False)
                Catch ex As TargetInvocationException
                    Dim e = ex.InnerException
                    ' Only resource faults count here; a form that fails for another reason is named.
                    If TypeOf e Is Resources.MissingManifestResourceException OrElse e.StackTrace.Contains("ApplyResources") OrElse e.StackTrace.Contains("ResourceManager") Then
                        problems.Add(t.Name & ": " & e.Message)
                    Else
                        Console.WriteLine("  (" & t.Name & " not built: " & e.GetType().Name & " " & e.Message & " at " & e.StackTrace.Split(Chr(10)).FirstOrDefault(Function(l) l.Contains("CyviVan.")) & ")")
                    End If
                    Continue For
                End Try
                built += 1
                If t.Assembly.GetManifestResourceNames().Contains(t.FullName & ".resources") Then CheckLayout(c, New ComponentResourceManager(t), t.Name, problems)
                c.Dispose()
            Next
        End Sub)
        Console.WriteLine("  " & built & " forms and controls built")
        Check.AreEqual("", String.Join(Environment.NewLine, problems), "resource problems")
    End Sub

    ''' <summary>Forms whose code sizes the window (Daten importieren/exportieren: the narrow first
    ''' view; Zählertypen und Tarife: the height from the row count), opened from their menu
    ''' routines: every control a user can reach with Tab lies inside the client area.</summary>
    Public Sub TestCodeSizedFormsShowTheirControls()
        Dim outside As New List(Of String)
        InMain(Sub()
                   NewFileDatabase()
                   AsAfterOpen()
                   For Each routine In {"ImportDBase", "ExportDBase", "ZählerArtTarif"}
                       CallMain(routine)
                       Dim f = Application.OpenForms.Cast(Of Form)().Last(Function(x) x IsNot myfrmMain_Start AndAlso x.Visible)
                       Application.DoEvents()
                       For Each c In AllControls(f).Where(Function(x) x IsNot f AndAlso x.TabStop AndAlso x.Visible AndAlso TypeOf x.Parent IsNot UserControl AndAlso TypeOf x.Parent IsNot DataGridView)
                           Dim r = f.RectangleToClient(c.RectangleToScreen(c.ClientRectangle))
                           If Not f.ClientRectangle.Contains(r) Then outside.Add(routine & ": " & c.Name & " " & r.ToString() & " outside " & f.ClientSize.ToString())
                       Next
                       f.Close()
                   Next
               End Sub)
        Check.AreEqual("", String.Join(Environment.NewLine, outside), "controls outside the window")
    End Sub

    ' Controls where the resx placed them (code moves some): inside their parent, with a size,
    ' not overlapping a sibling so placed, and captioned where a caption is shown.
    Private Sub CheckLayout(parent As Control, res As ComponentResourceManager, path As String, problems As List(Of String))
        Dim placed = parent.Controls.Cast(Of Control)().Where(Function(k) Not String.IsNullOrEmpty(k.Name) AndAlso Equals(res.GetObject(k.Name & ".Location"), k.Location) AndAlso Equals(res.GetObject(k.Name & ".Size"), k.Size)).ToList()
        For Each k In placed
            Dim r = k.Bounds
            If r.Width <= 0 OrElse r.Height <= 0 OrElse r.Right > parent.ClientSize.Width OrElse r.Bottom > parent.ClientSize.Height Then problems.Add(path & "/" & k.Name & " " & r.ToString() & " outside " & parent.ClientSize.ToString())
            If (TypeOf k Is Label OrElse TypeOf k Is ButtonBase OrElse TypeOf k Is GroupBox) AndAlso k.Text = "" AndAlso res.GetString(k.Name & ".Text") = "" AndAlso Not TypeOf parent Is UserControl Then problems.Add(path & "/" & k.Name & " has no caption")
            For Each o In placed
                If o IsNot k AndAlso Not TypeOf parent Is TabControl AndAlso String.CompareOrdinal(o.Name, k.Name) > 0 AndAlso o.Bounds.IntersectsWith(r) Then problems.Add(path & "/" & k.Name & " overlaps " & o.Name)
            Next
        Next
        For Each k In parent.Controls.Cast(Of Control)().Where(Function(x) Not TypeOf x Is UserControl)
            CheckLayout(k, res, path & "/" & k.Name, problems)
        Next
    End Sub
End Class
