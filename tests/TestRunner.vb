Imports System.Reflection
Imports System.Threading
Imports System.Runtime.InteropServices

''' <summary>
''' Runs every public parameterless Sub whose name starts with "Test" in the public classes of this
''' assembly whose names end with "Tests", on one STA thread as Windows Forms needs, and ends with
''' the line "N passed, N failed". Arguments filter the tests by a part of "Class.Method".
''' </summary>
Public Module TestRunner
    Private Passed As Integer
    Private Failed As Integer
    Private Current As String
    Private Started As Date
    Private Const LimitSeconds As Integer = 180

    Public Function Main(args As String()) As Integer
        Dim worker As New Thread(Sub() RunAll(args))
        worker.SetApartmentState(ApartmentState.STA)
        worker.Start()
        ' A test that hangs (a dialog left open) ends the run as failed instead of blocking it.
        While Not worker.Join(1000)
            If Current IsNot Nothing AndAlso (Date.Now - Started).TotalSeconds > LimitSeconds Then
                Console.WriteLine($"FAIL  {Current}: no end after {LimitSeconds} s")
                Console.WriteLine($"{Passed} passed, {Failed + 1} failed")
                Environment.Exit(1)
            End If
        End While
        Console.WriteLine($"{Passed} passed, {Failed} failed")
        Console.Out.Flush()
        ' Mono runs the finalizers of the dialogs left undisposed at shutdown, and a Form's finalizer
        ' can throw there; the run ends here with its own result instead.
        _exit(If(Failed = 0 AndAlso Passed > 0, 0, 1))
        Return 1
    End Function

    <DllImport("libc")>
    Private Sub _exit(code As Integer)
    End Sub

    Private Sub RunAll(args As String())
        For Each t In GetType(TestRunner).Assembly.GetTypes().Where(Function(x) x.IsPublic AndAlso x.Name.EndsWith("Tests")).OrderBy(Function(x) x.Name)
            For Each m In t.GetMethods(BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.DeclaredOnly).
                    Where(Function(x) x.Name.StartsWith("Test") AndAlso x.GetParameters().Length = 0).OrderBy(Function(x) x.MetadataToken)
                Dim name = t.Name & "." & m.Name
                If args.Length > 0 AndAlso Not args.Any(Function(a) name.Contains(a)) Then Continue For
                Current = name
                Started = Date.Now
                Try
                    m.Invoke(If(m.IsStatic, Nothing, Activator.CreateInstance(t)), Nothing)
                    Passed += 1
                    Console.WriteLine("ok    " & name)
                Catch ex As TargetInvocationException
                    Failed += 1
                    Console.WriteLine("FAIL  " & name & ": " & ex.InnerException.ToString())
                End Try
                For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                    f.Dispose()
                Next
            Next
        Next
    End Sub
End Module

''' <summary>Checks that end a test with a message when they do not hold.</summary>
Public Module Check
    Public Sub AreEqual(expected As Object, actual As Object, Optional what As String = "")
        If Not Equals(expected, actual) Then Throw New Exception($"{what}: expected <{expected}>, got <{actual}>")
    End Sub

    Public Sub IsTrue(condition As Boolean, Optional what As String = "")
        If Not condition Then Throw New Exception("not true: " & what)
    End Sub
End Module
