' Creates, empties and restructures the program's database, and sets and paints the main window's
' background. DBaseNew gets a target from a dialog, then either the MySQL path or the Access path
' creates the store, adds tables, relations and default values, and opens it through DBaseOpen.
' AustauschBeitrag builds matching old/new column-name arrays from GloSollIstFields and passes the
' same arrays to the column, query, list and function rename routines. SetBackGround reads colours
' and a picture from the registry, lets OptionGet values override them when a database is open,
' then calls MDIBackground, which applies them and invalidates the window. All of these work
' through shared Glo-prefixed globals and the open GloADOConn connection.
Imports System.IO
Imports MySql.Data.MySqlClient
Imports ADODB
Imports ADOX
Imports System.Data.OleDb
Imports System.Windows.Forms.VisualStyles
Imports System.Runtime.InteropServices
Imports System.Math
Imports Microsoft.Win32
Imports System.Drawing.Printing
Imports QRCoder

Partial Public Class Programm_Start
    Inherits System.Windows.Forms.Form

#Region "Allgemeine Funktionen"

    ''' <summary>
    ''' Rewrites the text in column index 2 of every Funktionen row, replacing each old name with
    ''' the new name at the same index, and saves each row immediately.
    ''' </summary>
    Private Sub AustauschFunktionen(ByVal alt() As String, ByVal neu() As String)
        'ersetzt alte Felder durch neue in Funktionen
        Dim AuswahlRS As New ADODB.Recordset
        Dim i As Short
        Dim strQuery As String

        ' A read-only database file leaves every function text unchanged.
        If GloDBFileRO Then Exit Sub

        DBOpenADODBRecordSet(False, GloADOConn, AuswahlRS, "SELECT * FROM Funktionen")

        Do While Not AuswahlRS.EOF
            strQuery = AuswahlRS.Fields(2).Value
            ' Starts at index 1, so element 0 is ignored; AustauschBeitrag fills its arrays from
            ' index 1.
            For i = 1 To UBound(alt)
                If alt(i) <> "" Then
                    ' String.Replace is case-sensitive and matches substrings, and the pairs are
                    ' applied in array order, so a later pair also sees text produced by an
                    ' earlier one.
                    strQuery = strQuery.Replace(alt(i), neu(i))
                End If
            Next
            AuswahlRS.Fields(2).Value = strQuery
            AuswahlRS.Update()
            AuswahlRS.MoveNext()
        Loop

        AuswahlRS.Close()

    End Sub

    ''' <summary>
    ''' Renames each Mitglieder column whose name equals an entry of alt, ignoring case, to the neu
    ''' entry at the same index. The column list always comes from the ADOX catalog, but on a server
    ''' the rename is done with MySQL DDL instead of through ADOX.
    ''' </summary>
    Private Sub AustauschFields(ByVal alt() As String, ByVal neu() As String)
        'Tabelle Mitglieder austauschen
        Dim i, j As Short
        Dim strField, SQLfield As String
        Dim cat As New ADOX.Catalog

        strField = ""
        cat.ActiveConnection = GloADOConn

        If GloServerSelected Then
            DBOpenMySQLConn(GloMySQLConn, GloDBLocalOrServer, False)
            Dim MyComm As New MySqlCommand
            MyComm.Connection = GloMySQLConn

            With cat.Tables("Mitglieder")
                For i = 0 To .Columns.Count - 1
                    For j = 0 To UBound(alt)
                        If UCase(.Columns(i).Name) = UCase(alt(j)) Then
                            ' MySQL's CHANGE clause needs the full column definition, so the
                            ' column's current definition is fetched and repeated to keep its
                            ' type.
                            strField = DBGetMySQLColumnDefinition("Mitglieder", alt(j))
                            MyComm.CommandText = "ALTER TABLE Mitglieder CHANGE `" & .Columns(i).Name & "` `" & neu(j) & "` " & strField
                            Try
                                ' A failed rename is reported to ErrorHandler and the loops go on
                                ' with the remaining columns.
                                MyComm.ExecuteNonQuery()
                            Catch ex As Exception
                                ErrorHandler("AustauschFields", ex.Message)
                            End Try
                        End If
                    Next
                Next
            End With

        Else

            With cat.Tables("Mitglieder")
                For i = 0 To .Columns.Count - 1
                    For j = 0 To UBound(alt)
                        If UCase(.Columns(i).Name) = UCase(alt(j)) Then
                            ' On Access, renaming through the ADOX column object changes the table
                            ' directly.
                            .Columns(i).Name = neu(j)
                        End If
                    Next
                Next
            End With

        End If

        cat = Nothing

    End Sub

    ''' <summary>
    ''' Turns each name in GloSollIstFields into two rename pairs. For example, entry BeitragIST
    ''' gives the stem Beitrag, so BeitragSOLL becomes BeitragBTG and BeitragIST becomes BeitragKTO.
    ''' Each name must have at least three characters, because its last three are cut off.
    ''' </summary>
    Private Sub AustauschBeitrag(ByVal Queries(,) As String, Optional ByRef MitGruppe As Boolean = True)
        'Einzugsbeträge und ID 's ändern
        Dim cat As New ADOX.Catalog
        Dim alt, neu As String
        Dim i, j As Short
        Dim aStr(), nStr() As String

        cat.ActiveConnection = GloADOConn

        ' erste die Einzugsbeträge richten
        SollIstFillBoth(MitGruppe)
        ' Element (1,0) holds the number of names; when it is zero, nothing is renamed.
        If GloSollIstFields(1, 0) = 0 Then
            Exit Sub

        End If
        ' Gives 2n+1 slots: index 0 stays empty and indexes 1 to 2n hold the pairs.
        ReDim aStr(GloSollIstFields(1, 0) * 2)
        ReDim nStr(GloSollIstFields(1, 0) * 2)

        j = 1
        For i = 1 To GloSollIstFields(1, 0)
            alt = GloSollIstFields(2, i)
            neu = Strings.Left(alt, Len(alt) - 3)
            aStr(j) = neu & "SOLL"
            nStr(j) = neu & "BTG"
            j = j + 1
            aStr(j) = neu & "IST"
            nStr(j) = neu & "KTO"
            j = j + 1

        Next

        ' The columns are renamed first, and then the same arrays update the names in queries,
        ' lists and functions.
        AustauschFields(aStr, nStr)
        AustauschAbfragen(Queries, aStr, nStr)
        AustauschListen(aStr, nStr)

        AustauschFunktionen(aStr, nStr)

    End Sub

    Private Sub GaudeamImport()
        'lesen der Dateien und Helpers
        Dim frmImportDatei As frmDatei_Gaudeam

        frmImportDatei = New frmDatei_Gaudeam
        ' Shown without waiting, so this returns while the import form stays open.
        frmImportDatei.Show()

    End Sub

    ''' <summary>
    ''' Empties the data tables but keeps one Abschnitt row and, in Kassenbuch, as many rows of the
    ''' current section as Kontenplan has accounts for it.
    ''' </summary>
    Private Sub DBaseClear()
        ' alle Daten löschen (lassen Tabellenstruktur intakt
        Dim Auswahl As New ADODB.Recordset
        Dim AnzKonten As Short

        DBExecuteCommand("DELETE FROM AnlMitglieder")
        DBExecuteCommand("DELETE FROM AnlKassenbuch")

        DBOpenADODBRecordSet(False, GloADOConn, Auswahl, "SELECT * FROM Kontenplan WHERE Abschnitt=" & GloKBAbschnitt & " ORDER BY Folge;")
        AnzKonten = Auswahl.RecordCount
        Auswahl.Close()

        'Abschnitt und Kassenbuch
        Call TableClear(1, "SELECT * FROM Abschnitt ORDER BY NameI")
        ' Deletion starts at the top of the descending Folge order, so the rows with the lowest
        ' Folge stay. For example, 5 accounts and 12 rows take 7 deletions and leave Folge ranks 1
        ' to 5.
        Call TableClear(AnzKonten, "SELECT * FROM Kassenbuch WHERE Abschnitt=" & GloKBAbschnitt & " ORDER BY Folge DESC;")

        DBExecuteCommand("DELETE FROM Einzugsparameter")
        DBExecuteCommand("DELETE FROM Logbuch")

        'Mitgliederdaten insb. wg. Testdaten
        If GloKeyF(KF_ZHL) > 0 Then
            ' Only when the key field is configured (GloKeyF positive) is that column cleared for
            ' all members before they are deleted.
            Dim strQuery As String = "UPDATE Mitglieder SET " & KEYFIELDNAMES(KF_ZHL) & " = NULL"
            GloADOConn.Execute(strQuery)
        End If

        DBExecuteCommand("DELETE FROM Mitglieder")

    End Sub

    ''' <summary>
    ''' Deletes the first record of the query's order and moves back to the start, until only
    ''' RecsLeft records remain. A RecsLeft at or above the count deletes nothing.
    ''' </summary>
    Private Sub TableClear(ByVal RecsLeft As Short, ByVal Query As String)
        ' löscht solange, bis RecsLeft erreicht
        Dim Tabelle As New ADODB.Recordset

        DBOpenADODBRecordSet(False, GloADOConn, Tabelle, Query)

        Do While Tabelle.RecordCount > RecsLeft
            Tabelle.Delete()
            Tabelle.MoveFirst()
        Loop

        Tabelle.Close()

    End Sub

    Friend Sub DBaseNew()
        Dim DefLocalOrServer As String = ""

        ' An empty result means the dialog was cancelled.
        DefLocalOrServer = CType(FileOpenSaveDialog(True, True), String)
        If DefLocalOrServer = "" Then Exit Sub
        'eine evtl. bel. Datei löschen und durch neue ersetzen ?
        If File.Exists(DefLocalOrServer) Then
            ' The default button is No, so pressing Enter keeps the existing file.
            If MessageBox.Show("Die Datenbank: " & DefLocalOrServer & " wird gelöscht." & vbNewLine & vbNewLine &
                               "Wollen Sie das?", "Datenbank neu anlegen",
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If

        ' The database type is set before creation, so the routines that create and fill the
        ' tables see it.
        If GloDravidor Then
            GloDatenbankart = "M"
        Else
            GloDatenbankart = "MK"
        End If

        Try
            If DBDatabaseOnServer(DefLocalOrServer) Then
                DBaseNewMySql(DefLocalOrServer)
            Else
                DBaseNewAccess(DefLocalOrServer)
            End If
        Catch ex As Exception
            GloDBLocalOrServer = ""
            ErrorHandler("Neue Datenbankdatei", ex.Message)
        End Try

        ' The hint is shown whenever a target is set afterwards, which includes a database that
        ' was already open when the Access path returned early.
        If GloDBLocalOrServer <> "" And Not GloDravidor Then MessageBox.Show("Mit dem Menü 'Stammdaten' können" & vbNewLine & "Sie die 'Art der Datenbank' festlegen.", "Datenbank neu anlegen")

    End Sub

    ''' <summary>
    ''' Creates the server database and only then switches the globals to it, so a failed
    ''' DBMySQLCreate leaves the previous target in place.
    ''' </summary>
    Private Sub DBaseNewMySql(ByVal LocalOrServerNew As String)

        Dim ex As Exception
        Try
            DBMySQLCreate(LocalOrServerNew)
        Catch ex
            Throw
        End Try
        GloDBLocalOrServer = LocalOrServerNew
        GloServerSelected = True

        'Start Anlegen der Datenbank
        myfrmProgress = New frm_Progress()
        myfrmProgress.Show()

        myfrmProgress.MyText = "Datenbank auf dem Server anlegen"
        ' Tables must exist before default values, functions and relations are added.
        DBMySQLTablesCreate()
        Application.DoEvents()

        DBAddNewTablesFieldValues()

        DBOpenMySQLConn(GloMySQLConn, GloDBLocalOrServer, False)
        MySQLCreateFunct(False)

        Dim cat As ADOX.Catalog = Nothing
        ' The catalog is passed as Nothing on this path because no Access catalog exists for a
        ' server target.
        RelationsADD(cat)
        myfrmProgress.MyText = "=Datenbank schließen."
        CloseDBase()
        myfrmProgress.MyText = "=Datenbank  öffnen."
        ' Set again right before DBaseOpen so that it opens the new target.
        GloDBLocalOrServer = LocalOrServerNew
        DBaseOpen()

        myfrmProgress.MyText = "-VIEWS (Abfragen) eintragen."
        ' Views are created only after the database has been reopened.
        MySQLViewsCreateSample()
        Application.DoEvents()

        myfrmProgress.MyFertig = True
        'Erzeugung gesamter Datenbank beendet
        'Ende Anlegen der Datenbank

    End Sub

    Private Sub DBaseNewAccess(ByVal LocalOrServerNew As String)
        Dim cat As New ADOX.Catalog

        ' A blocked file returns and a failed Create throws before any global is changed.
        If DBaseFileBlocked(LocalOrServerNew) Then Return
        Try
            cat.Create(DBGetConnectionString(LocalOrServerNew))
        Catch ex As Exception
            Throw
        End Try

        ' The globals are switched before the tables are built, so the helpers that follow work on
        ' the new file.
        GloDBLocalOrServer = LocalOrServerNew
        GloServerSelected = False
        DBAccessDBAddNewTables(cat)
        RelationsADD(cat)
        DBAddNewTablesFieldValues()
        DBaseOpen()
    End Sub

    ''' <summary>
    ''' When the registry has no background colour, defaults are used, the other keys are not read,
    ''' and GloScrBMP and GloScrVoll keep their earlier values. Once a colour is stored, the
    ''' Vordergrund and Vollbild keys must hold values that convert, because these conversions have
    ''' no fallback.
    ''' </summary>
    Public Sub SetBackGround()
        'Achtung auch in Close_DatenbankAnlegen
        ' Hintergrundbild, falls da
        Dim strPic As String

        strPic = GetSetting(Application.ProductName, "Bildschirm", "Hintergrund", "")
        If strPic = "" Then
            GloScrBack = SystemColors.Control
            GloScrFore = Color.Black
        Else
            ' The stored text is converted implicitly to the integer ARGB value.
            GloScrBack = Color.FromArgb(strPic)
            GloScrFore = Color.FromArgb(GetSetting(Application.ProductName, "Bildschirm", "Vordergrund", ""))
            GloScrBMP = GetSetting(Application.ProductName, "Bildschirm", "Bilddatei", "")
            GloScrVoll = CBool(GetSetting(Application.ProductName, "Bildschirm", "Vollbild", ""))
            If Not File.Exists(GloScrBMP) Then GloScrBMP = ""
        End If

        ' With a database open, non-empty option values override the registry, and a picture is
        ' taken only if its file exists.
        If GloDBLocalOrServer <> "" Then
            ' evtl. in Tabelle Optionen
            strPic = OptionGet("Bildschirm_Hintergrund")
            If strPic <> "" Then GloScrBack = Color.FromArgb(strPic)
            strPic = OptionGet("Bildschirm_Vordergrund")
            If strPic <> "" Then GloScrFore = Color.FromArgb(strPic)
            strPic = OptionGet("Bildschirm_Bilddatei")
            If File.Exists(strPic) Then GloScrBMP = strPic

            strPic = OptionGet("Bildschirm_Vollbild")
            If strPic <> "" Then GloScrVoll = CBool(strPic)

        End If

        MDIBackground()
    End Sub

    Friend Sub MDIBackground()
        ' The Dravidor resource is tiled and takes precedence over any user picture.
        If GloDravidor Then
            Me.BackgroundImage = My.Resources.DravidorBack
            Me.BackgroundImageLayout = ImageLayout.Tile
        ElseIf GloScrBMP = "" Then
            Me.BackgroundImage = Nothing
        Else
            Dim oldImage As Image = Me.BackgroundImage
            Me.BackgroundImage = Nothing
            ' The old image is disposed before the new one is loaded, which releases any lock
            ' Image.FromFile held on its file.
            If oldImage IsNot Nothing Then oldImage.Dispose()
            Try
                Me.BackgroundImage = Image.FromFile(GloScrBMP)
            Catch ex As Exception
                ' A file that is no picture leaves the background empty.
            End Try
            ' Vollbild stretches the picture to fill the window; otherwise Zoom keeps its aspect
            ' ratio.
            If GloScrVoll Then
                Me.BackgroundImageLayout = ImageLayout.Stretch
            Else
                Me.BackgroundImageLayout = ImageLayout.Zoom
            End If
        End If

        MDI_Invalidate()

    End Sub

    Private Sub PaintBackground(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ' The font size follows the window width; for example, a width of 1400 gives 100-point
        ' text.
        Dim f As New Font("Arial", CInt(Me.Width / 14), FontStyle.Bold)
        Dim sFore As SolidBrush
        Dim StrHead As SizeF = Nothing
        Dim tClientSize As Integer
        Dim bClientSize As Integer

        Dim strApplicationNamePlus As String = Application.ProductName & " " & Application.ProductVersion
        Dim strVersionAndFramework As String = "Access + MySQL"

        sender.BackColor = GloScrBack

        tClientSize = sender.ClientSize.Width
        bClientSize = sender.ClientSize.Height
        StrHead = e.Graphics.MeasureString(strApplicationNamePlus, f)

        ' Each line is drawn twice: first in the foreground colour offset by 2 pixels, then in the
        ' background colour on top, which gives an outlined look. This is skipped when both
        ' colours are equal, because it would be invisible.
        If Not GloELSA AndAlso GloScrFore <> GloScrBack Then
            sFore = New SolidBrush(GloScrFore)
            e.Graphics.DrawString(strApplicationNamePlus, f, sFore, (tClientSize - StrHead.Width) / 2 + 2, bClientSize / 3 - StrHead.Height / 2 + 2)
            ' The second line uses the first line's width for centring, so both lines start at the
            ' same x position.
            e.Graphics.DrawString(strVersionAndFramework, f, sFore, (tClientSize - StrHead.Width) / 2 + 2, bClientSize / 3 * 2 - StrHead.Height / 2 + 2)
            sFore.Dispose()
            sFore = New SolidBrush(GloScrBack)
            e.Graphics.DrawString(strApplicationNamePlus, f, sFore, (tClientSize - StrHead.Width) / 2, bClientSize / 3 - StrHead.Height / 2)
            e.Graphics.DrawString(strVersionAndFramework, f, sFore, (tClientSize - StrHead.Width) / 2, bClientSize / 3 * 2 - StrHead.Height / 2)
            sFore.Dispose()
        End If
        f.Dispose()


        ' The logo fills 98 by 88 pixels inside a 120 by 100 margin from the bottom-right corner.
        e.Graphics.DrawImage(picLogo.BackgroundImage, New RectangleF(tClientSize - 120, bClientSize - 100, 98, 88))

        If GloDravidor Then
            e.Graphics.DrawImage(My.Resources.Dravidor, New RectangleF(0, bClientSize - 105, 417, 104))
        End If

    End Sub

    Private Sub laRegi_MouseLeave(sender As Object, ByVal e As System.EventArgs) Handles laRegi.MouseLeave
        Dim lrand As New Random
        ' When GloManipuliert is set, about one in five mouse-leaves on the label ends the
        ' application.
        If GloManipuliert And lrand.Next() Mod 5 = 0 Then
            Application.Exit()
        End If
    End Sub
#End Region

    Private Sub Programm_Start_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' The check requires exactly Ctrl, so Ctrl+Shift+M does not maximise the window.
        If e.KeyCode = Keys.M And e.Modifiers = Keys.Control Then Me.WindowState = FormWindowState.Maximized
    End Sub

End Class
