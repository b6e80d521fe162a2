''' <summary>
''' The members' and groups' jobs of the main window's Mitglieder, Gruppen and Allgemein menus, run
''' as a user runs them: the menu item, the form, its fields and buttons, the database read back.
''' </summary>
Public Class MGJobsTests
    ''' <summary>What DBaseOpen does after its check and the status bar: account fields and menus.</summary>
    Private Shared Sub AsAfterOpen()
        SollIstFillBoth(True)
        CallMain("SetMenueEnabled", True)
    End Sub

    ''' <summary>Every control of c and of its children.</summary>
    Private Shared Function AllControls(c As Control) As List(Of Control)
        Dim all As New List(Of Control) From {c}
        For Each k As Control In c.Controls
            all.AddRange(AllControls(k))
        Next
        Return all
    End Function

    ''' <summary>A mask's text box of field number i (named "Te" & Str(i)).</summary>
    Private Shared Function Box(f As Form, i As Integer) As MyTextbox
        Return AllControls(f).OfType(Of MyTextbox)().Single(Function(t) t.Name = "Te" & Str(i))
    End Function

    ''' <summary>Types text into a mask's box as a user does and leaves it.</summary>
    Private Shared Sub TypeInto(b As MyTextbox, text As String)
        b.MyText = text
        Raise(b.TextBox1, "OnKeyPress", New KeyPressEventArgs("x"c))
        Dim ff = b.FindForm()
        Console.WriteLine("DBG " & b.Name & " RO=" & b.TextBox1.ReadOnly & " LastFNum=" & CStr(ff.GetType().GetField("LastFNum", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(ff)) & " FirstText=" & CStr(ff.GetType().GetField("FirstText", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(ff)))
        Raise(b, "OnLeave", EventArgs.Empty)
    End Sub

    Private Shared Sub Raise(c As Control, method As String, e As EventArgs)
        GetType(Control).GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {e})
    End Sub

    ''' <summary>The first column of the first row of sql.</summary>
    Private Shared Function Scalar(sql As String) As Object
        Dim rs As New ADODB.Recordset
        DBOpenADODBRecordSet(True, GloADOConn, rs, sql, False)
        Scalar = If(rs.EOF, Nothing, rs.Fields(0).Value)
        rs.Close()
    End Function

    ''' <summary>Eingabemaske: a new member gets its name, an existing one a changed first name; both
    ''' are in the database and the change is in the Logbuch.</summary>
    Private Shared Sub MaskeAddEditSave()
        AsAfterOpen()
        myfrmMain_Start.DBMaskeMenu.PerformClick()
        Dim f = Application.OpenForms.OfType(Of frmMG_Maske)().Single()
        f.chUpdate.Checked = True
        Console.WriteLine("DBG chk=" & f.chUpdate.Checked & " TBoxRO=" & CStr(f.GetType().GetField("TBoxRO", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f)) & " te7RO=" & Box(f, 7).TextBox1.ReadOnly & " n=" & AllControls(f).OfType(Of MyTextbox)().Count())
        Dim first = CInt(Box(f, 0).MyText)
        TypeInto(Box(f, GloKeyF(2)), "Änne")
        Check.AreEqual("Änne", Scalar("SELECT Vorname FROM Mitglieder WHERE MNr=" & first), "edit saved")
        Check.AreEqual("Änne", Scalar("SELECT WertNeu FROM Logbuch WHERE Art='K' AND MNr=" & first), "edit logged")
        Dim mnr = GetNextGMNr(GloADOConn)
        f.btnNew.PerformClick()
        Check.AreEqual(CStr(mnr), Box(f, 0).MyText, "new number")
        TypeInto(Box(f, GloKeyF(1)), "Beispiel")
        TypeInto(Box(f, GloKeyF(2)), "Berta")
        Check.AreEqual("Beispiel", Scalar("SELECT Nachname FROM Mitglieder WHERE MNr=" & mnr), "new member saved")
        Check.AreEqual("Berta", Scalar("SELECT Vorname FROM Mitglieder WHERE MNr=" & mnr), "first name saved")
        f.chUpdate.Checked = False
        Answering(Sub() f.btnCancel.Button1.PerformClick(), accept:=False)
    End Sub

    Public Sub TestMaskeAddsAndEditsMemberOnFile()
        InMain(Sub()
                   NewFileDatabase()
                   MaskeAddEditSave()
               End Sub)
    End Sub

    Public Sub TestMaskeAddsAndEditsMemberOnServer()
        InMain(Sub()
                   NewServerDatabase()
                   MaskeAddEditSave()
               End Sub)
    End Sub
End Class
