''' <summary>
''' Checks inside InMain that the main window has a menu strip and that its first menu strip shows
''' more than five top items.
''' </summary>
Public Class StartTests
    Public Sub TestMainOpensMainWindowWithMenu()
        InMain(Sub()
                   Check.IsTrue(myfrmMain_Start.MainMenuStrip IsNot Nothing OrElse myfrmMain_Start.Controls.OfType(Of MenuStrip)().Any(), "menu strip")
                   Dim menu = myfrmMain_Start.Controls.OfType(Of MenuStrip)().First()
                   Check.IsTrue(menu.Items.Count > 5, "top menu items")
               End Sub)
    End Sub
End Class
