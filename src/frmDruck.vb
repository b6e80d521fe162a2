' Designs and runs database-driven list printouts made of a per-record band (picListe) and a
' per-page sheet (picBlatt), each designer yielding semicolon-separated object lines. Stored
' descriptions in the Listen table are parsed by ListeToObjekte into query, page setup, band sizes
' and designer objects, and btnListSpeichern_Click writes them back in the same section format.
' DruckStart counts records, copies the designer lines into ObjektStruktur arrays, sorts them and
' opens a reader. It then lets PrintDocument1's PrintPage consume rows page by page, or lets
' PrintToFile render text. Band sizes, page counters, reader and FieldSums are shared form state,
' so GetSeitenzahl needs final band sizes.
Option Strict Off
Option Explicit On
Public Class frmDruck

    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Only one of the two connections is used per run, chosen by GloServerSelected; OpenDataReader
    ''' opens it and DruckStart closes the same one afterwards.
    ''' </summary>
    Dim OLEDBConn As New OleDb.OleDbConnection
    Dim MySQLConn As New MySql.Data.MySqlClient.MySqlConnection
    Public printFont As Font
    ''' <summary>
    ''' Filled from index 1 by ZeileToObjekte; index 0 stays free and serves as the swap slot while
    ''' DruckStart sorts the entries.
    ''' </summary>
    Private ListeObjekte() As ObjektStruktur
    ''' <summary>
    ''' Entries whose type starts with "B" are printed once per record; all other sheet entries are
    ''' printed once at the end of each page.
    ''' </summary>
    Private BlattObjekte() As ObjektStruktur
    ''' <summary>
    ''' Indexed by the reader's column ordinal and re-created (all zero) each time OpenDataReader
    ''' runs; FeldInhalt adds to it, and FSum objects read it.
    ''' </summary>
    Private FieldSums() As Decimal
    Dim adoRSetList As New ADODB.Recordset
    ''' <summary>
    ''' Late-bound (Option Strict Off), so it holds either a MySQL or an OLE DB data reader and
    ''' Read, Item, GetOrdinal and GetFieldType are resolved at run time.
    ''' </summary>
    Dim MyReader
    ''' <summary>
    ''' Head, record and foot heights are in the same hundredths-of-an-inch units as the
    ''' PrintDocument margins and bounds; BeschreibungLöschenFrage restores exactly these three
    ''' defaults.
    ''' </summary>
    Dim ListKopf As Single = 80 ' in 1/100 Zoll
    Dim ListRecH As Single = 120 ' in 1/100 Zoll
    Dim ListFuss As Single = 80 ' in 1/100 Zoll
    ''' <summary>
    ''' ListSpal is the number of record columns per page; ListRahm and ListTren are pen widths for
    ''' the page frame and the row separators, where 0 switches that drawing off.
    ''' </summary>
    Dim ListSpal As Short = 1
    Dim ListRahm As Short = 0
    Dim ListTren As Short = 0
    ''' <summary>
    ''' Printable area, recomputed as page bounds minus margins whenever the page setup changes.
    ''' </summary>
    Dim ListHeight As Single ' in 1/100 Zoll
    Dim ListWidth As Single ' in 1/100 Zoll
    Dim BlattOffs As Single = 20 ' in Pixel
    ''' <summary>
    ''' SeitenNr counts pages within the current run, ZeilenZahl counts records across all pages
    ''' (shown through {Zeilen}) and SeitenZahl is the total from GetSeitenzahl.
    ''' </summary>
    Dim SeitenNr As Short
    Dim ZeilenZahl As Short
    Dim SeitenZahl As Short
    Dim RecordsPerPage As Short
    Dim RecordsCount As Integer
    ''' <summary>
    ''' Page range from the print dialog; PrintPage reads the records of pages before FirstPrintPage
    ''' without drawing them.
    ''' </summary>
    Dim FirstPrintPage As Short
    Dim LastPrintPage As Short
    Dim PrintFile As System.IO.StreamWriter
    ''' <summary>
    ''' Per-page buffer for text-file output: WriteObject appends from index 1, WriteStoredObjects
    ''' sorts it with index 0 as swap slot, writes it and resets LastLineToWrite.
    ''' </summary>
    Dim LinesToWrite(2000) As LineToWrite
    Dim LastLineToWrite As Short
    ''' <summary>
    ''' Table name handed to MyQSelection; SetMiGrQuery sets it for Mitglieder, Gruppen and
    ''' Kassenbuch, and it keeps its last value for Notizen.
    ''' </summary>
    Dim MiGrTableName As String = "Mitglieder"
    ''' <summary>
    ''' One positioned text item for the text file; OPosY holds the object's bottom edge so items
    ''' sharing a baseline land on the same text line.
    ''' </summary>
    Private Structure LineToWrite
        Friend OTyp As String
        Friend OPosX As Single
        Friend OPosY As Single
        Friend OWidth As Single
        Friend OAlign As Short
        Friend OText As String
    End Structure

    ''' <summary>
    ''' One design object parsed from a designer line; the first letter of OType selects how it is
    ''' handled: F field, T text, R rectangle, B image or QR code, L line.
    ''' </summary>
    Public Structure ObjektStruktur
        Public Blatt As String
        Public OType As String
        Public FName As String
        Public FAlig As Integer
        Public FSize As Single
        Public FBold As Boolean
        Public FItal As Boolean
        Public FLine As Boolean
        Public FSOut As Boolean
        Public FColr As Integer
        Public PWidt As Integer
        Public PColr As Integer
        Public Conte As String ' objekttext oder tabellenfelder
        Public DataF As String ' datenfeldinhalt
        Public OPosX As Short
        Public OPosY As Short
        Public OWidt As Short
        Public OHeig As Short
    End Structure

#Region " Vom Windows Form-Designer generierter Code "


    Private Sub frmDruck_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'ToolTips setzen
        Dim MyToolTips As New ToolTip
        ' Tooltips for the design and data-source controls; radListe and radBlatt get a second
        ' tooltip below, which replaces the first.
        MyToolTips.SetToolTip(Me.radListe, "zeigt den Entwurf der Liste (pro Datensatz)")
        MyToolTips.SetToolTip(Me.radBlatt, "zeigt den Entwurf ders Hintergrunds (pro Seite)")
        MyToolTips.SetToolTip(Me.btnListenbeschreibung, "zeigt die Listenbeschreibung im Texteditor")
        MyToolTips.SetToolTip(Me.btnNeu, "löscht die Arbeitsfläche")
        MyToolTips.SetToolTip(Me.btnListLöschen, "löscht die Listenbeschreibung aus der Datenbank")
        MyToolTips.SetToolTip(Me.btnListSpeichern, "speichert die Listenbeschreibung in der Datenbank")
        MyToolTips.SetToolTip(Me.lisStoredListen, "alle in der Datenbank gespeicherten Listenbeschreibungen")
        MyToolTips.SetToolTip(Me.radMitglieder, "Verbindung zu den Datenfeldern der Mitglieder")
        MyToolTips.SetToolTip(Me.radKassenbuch, "Verbindung zu den Datenfeldern des Kassenbuchs")
        MyToolTips.SetToolTip(Me.radHPlan, "Verbindung zu den Datenfeldern des Haushaltsplans")
        MyToolTips.SetToolTip(Me.radZähler, "Verbindung zu durchgeführten Zählerabrechnungen")
        MyToolTips.SetToolTip(Me.radListe, "Entwurfsbereich der Listenzeilen")
        MyToolTips.SetToolTip(Me.radBlatt, "Entwurfsbereich des Blattes")

        ' The meter and group sources are only offered when the global database-type string
        ' contains the letter Z or G respectively.
        radZähler.Visible = InStr(GloDatenbankart, "Z") > 0
        radGruppen.Visible = InStr(GloDatenbankart, "G") > 0

        'Randlinien anpassen
        Me.picRandUnten.Parent = Me.Lineal_V
        Me.picRandOben.Parent = Me.Lineal_V
        Me.picRandMitte.Parent = Me.Lineal_V

        'Layout -> Zeichengebiete anpassen
        Me.picHintergrund.Parent = Me.picContainer
        Me.picHintergrund.Left = BlattOffs
        Me.picHintergrund.Top = BlattOffs
        Me.picListe.Parent = Me.picHintergrund
        Me.picListe.Left = -1
        Me.picBlatt.Parent = Me.picHintergrund
        Me.picBlatt.Left = -1

        ' Font name and size come from the options that frmDruck_Closed saved on the last close.
        Dim ObjFont As New Font(OptionGet("DR_FontN"), Val(OptionGet("DR_FontS")))
        Me.picListe.Font = ObjFont
        Me.picBlatt.Font = ObjFont
        With PrintDocument1.DefaultPageSettings
            ' The printable area must be known before ListParaToRand and SetListbereiche, which
            ' size the design area from it; with 100-unit margins on an 827 x 1169 sheet,
            ' ListWidth = 627 and ListHeight = 969.
            ListHeight = .Bounds.Height - .Margins.Top - .Margins.Bottom
            ListWidth = .Bounds.Width - .Margins.Left - .Margins.Right
        End With
        ListParaToRand()
        SetListbereiche()

        'Offsets auf Blattränder setzen
        Lineal_H.Left = picContainer.Left + BlattOffs
        Lineal_H.Width = picContainer.Width - BlattOffs
        Lineal_V.Top = picContainer.Top + BlattOffs
        Lineal_V.Height = picContainer.Height - BlattOffs

        'Fenster ohne Cancel
        Call OptionGetLocation(Me, "")
        ' The stored list descriptions must be loaded before ListeFill, which reads them into the
        ' list box.
        DBOpenADODBRecordSet(False, GloADOConn, adoRSetList, "SELECT * FROM [Listen]", False)
        Call ListeFill()
        ' Bit 2 of GloFunctionReduc selects a reduced mode that only lets the user pick and print
        ' a stored list, so the editing controls are hidden and the form is shrunk and fixed.
        If (GloFunctionReduc And 2) = 2 Then
            btnListSpeichern.Visible = False
            lisStoredListen.Width = 280
            lisStoredListen.Height = 200
            Lineal_H.Visible = False
            panelRahmen.Visible = False
            groupDaten.Visible = False
            groupAnzeige.Visible = False
            labSQL.Visible = False
            checkQuery.Visible = False
            texStoredListen.Visible = False
            Me.Width = 480
            Me.Height = 290
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Fixed3D
            SetHelpTopic(Me, "MenuDatei_DruckListen_Red")
        Else
            SetHelpTopic(Me, "MenuDatei_DruckListen")
        End If

        ' The name box is limited to the defined size of the recordset's first field, which holds
        ' the list name, so a saved name always fits.
        texStoredListen.MaxLength = adoRSetList.Fields(0).DefinedSize
        ' Builds the initial query from whichever data-source option is selected.
        SetMiGrQuery()

        ' Saving is not possible while the database file is read-only.
        btnListSpeichern.Enabled = Not GloDBFileRO ' probehalber erst einmal nicht ändern als reduced

    End Sub

    ''' <summary>
    ''' Persists the designer font for the next load; the window position is stored only in full
    ''' mode because reduced mode forces its own size.
    ''' </summary>
    Private Sub frmDruck_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Font und Position speichern
        Call OptionPut("DR_FontN", picListe.Font.Name)
        Call OptionPut("DR_FontS", Str(picListe.Font.SizeInPoints))

        If (GloFunctionReduc And 2) <> 2 Then OptionPutLocation(Me, "")

    End Sub

#End Region

#Region "Proc Start/Quit"

    ''' <summary>
    ''' Character code 27 is ESC.
    ''' </summary>
    Private Sub Me_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' check if Me key is pressed then exit
        If Asc(e.KeyChar) = 27 Then Me.Close() 'ESC-Taste beendet das Formular
    End Sub

    ''' <summary>
    ''' Mode 1 shows a preview, 2 prints on a printer and 3 writes a text file; all modes share the
    ''' checks, object collection and sorting below.
    ''' </summary>
    Private Sub DruckStart(ByVal Mode As Short)
        Dim ListI As Short

        ' An empty query box means no data source has been chosen yet.
        If texSQL.Text = "" Then
            MessageBox.Show("Es fehlt die Verbindung zur Datenbank.", "Drucken", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' TestQuery's result is treated as the record count, with a negative value meaning the
        ' query failed.
        RecordsCount = TestQuery(GloListenSQL)
        If RecordsCount = 0 Then
            MessageBox.Show("Keinen Datensatz gefunden.", "Drucken", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        ElseIf RecordsCount < 0 Then
            MessageBox.Show("Die Datenbankabfrage ist fehlerhaft.", "Drucken", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The page count must be known before the dialog's page range is set to 1 to SeitenZahl.
        GetSeitenzahl()
        PrintDialog1.PrinterSettings.FromPage = 1
        PrintDialog1.PrinterSettings.ToPage = SeitenZahl
        ' "Reset" empties the array and the counter in ZeileToObjekte; each line the designer
        ' returns is then appended until it returns an empty string. picBlatt is visible only
        ' while its lines are read.
        ZeileToObjekte(BlattObjekte, "Reset")
        Me.picBlatt.Visible = True
        Dim ObjektZeile As String = Me.picBlatt.Objekt
        Do Until ObjektZeile = ""
            ZeileToObjekte(BlattObjekte, ObjektZeile)
            ObjektZeile = Me.picBlatt.Objekt
        Loop
        Me.picBlatt.Visible = False
        ZeileToObjekte(ListeObjekte, "Reset")
        Me.picListe.Visible = True
        Me.picListe.GetPicObjFirst = True
        ObjektZeile = Me.picListe.Objekt
        Do Until ObjektZeile = ""
            ZeileToObjekte(ListeObjekte, ObjektZeile)
            ObjektZeile = Me.picListe.Objekt
        Loop

        'Fehler?
        If ListeObjekte Is Nothing Then
            MessageBox.Show("Bitte erst eine Liste wählen oder entwerfen.", "Drucken", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' This reader serves the text-file mode; for preview and printing BeginPrint reopens it so
        ' every run starts at the first row.
        OpenDataReader()

        'Sort Liste
        Dim Schluessel As String
        Dim IFeld As Short
        Dim IDaten As Short = 0
        For ListI = 1 To UBound(ListeObjekte)
            If Strings.Left(ListeObjekte(ListI).OType, 1) = "B" Then
                IFeld = ListI
            End If
        Next
        IFeld = IFeld + 1
        For IDaten = (IFeld) To UBound(ListeObjekte)
            For ListI = IDaten To IFeld Step -1
                Schluessel = Format(ListeObjekte(ListI - 1).OPosY + ListeObjekte(ListI - 1).OHeig, "00000") + Format(ListeObjekte(ListI - 1).OPosX, "00000")
                If Format(ListeObjekte(ListI).OPosY + ListeObjekte(ListI).OHeig, "00000") + Format(ListeObjekte(ListI).OPosX, "00000") >= Schluessel Then Exit For
                ListeObjekte(0) = ListeObjekte(ListI - 1)
                ListeObjekte(ListI - 1) = ListeObjekte(ListI)
                ListeObjekte(ListI) = ListeObjekte(0)
            Next ListI
        Next IDaten

        ' Mode 1 and 2 go through PrintDocument1, whose BeginPrint and PrintPage handlers do the
        ' actual work; mode 3 writes the file directly.
        Select Case Mode
            Case 1 ' Preview
                PrintPreviewDialog1.ShowDialog()
                PrintPreviewDialog1.Activate()
            Case 2 ' Drucken
                If PrintDialog1.ShowDialog() = DialogResult.OK Then
                    PrintDocument1.PrintController = New Printing.StandardPrintController      ' to the printer, whatever controller a preview or the print dialog left on the document
                    ' A single Print() call prints all requested copies.
                    PrintDocument1.Print()
                End If
            Case 3 ' Drucken in Datei
                PrintToFile()
        End Select

        ' Closes the connection matching the server flag, then the reader left open by the last
        ' run.
        If GloServerSelected Then
            MySQLConn.Close()
        Else
            OLEDBConn.Close()
        End If
        If Not MyReader Is Nothing Then MyReader.close()

        ' Restores the designer view and band layout after printing.
        Call DrawBlattListe()
        SetListbereiche()

    End Sub

    ''' <summary>
    ''' Counters are reset per run, so a preview followed by a real print numbers pages from 1
    ''' again; the reader is reopened for the same reason.
    ''' </summary>
    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        ZeilenZahl = 0
        SeitenNr = 0
        FirstPrintPage = PrintDialog1.PrinterSettings.FromPage
        LastPrintPage = PrintDialog1.PrinterSettings.ToPage
        OpenDataReader()
    End Sub

    ''' <summary>
    ''' Closes any earlier reader, replaces reference dates in the query and opens a fresh reader.
    ''' Re-creating FieldSums restarts all totals at zero; on an exception only a message is shown.
    ''' </summary>
    Private Sub OpenDataReader()
        Dim ListenSQL As String

        If GloListenSQL = "" Then Exit Sub

        If Not MyReader Is Nothing Then MyReader.Close()

        ListenSQL = QueryReplaceRefdate(GloListenSQL)

        Try
            If GloServerSelected Then
                DBOpenMySQLConn(MySQLConn, GloDBLocalOrServer, False, False)
                Dim MyMSCommand As New MySql.Data.MySqlClient.MySqlCommand(ListenSQL, MySQLConn)
                MyReader = MyMSCommand.ExecuteReader()
            Else
                DBOpenMyOleDBConn(OLEDBConn, GloDBLocalOrServer)
                Dim MyOLESQLComm As New System.Data.OleDb.OleDbCommand(ListenSQL, Me.OLEDBConn)
                MyReader = MyOLESQLComm.ExecuteReader()
            End If
            ' ReDim with FieldCount gives FieldCount + 1 elements, enough for every column
            ' ordinal.
            ReDim FieldSums(MyReader.FieldCount)
        Catch ex As Exception
            MessageBox.Show("Fehlerhafte SQL-Abfrage", "Datareader öffnen", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Records per page = whole rows that fit between head and foot times columns; 969 high, 80
    ''' head, 80 foot, 120 per record and 2 columns gives (809 \ 120) * 2 = 12.
    ''' </summary>
    Private Sub GetSeitenzahl()
        RecordsPerPage = ((ListHeight - ListKopf - ListFuss) \ ListRecH) * ListSpal
        SeitenNr = 0
        Dim SeitenFraction As Single = RecordsCount / RecordsPerPage
        ' Assigning to a Short rounds, so the fraction is compared with the rounded value to round
        ' up: 25 / 12 = 2.08 becomes 2 and then 3; 33 / 12 = 2.75 already rounds to 3.
        SeitenZahl = RecordsCount / RecordsPerPage
        If SeitenFraction > SeitenZahl Then
            SeitenZahl += 1
        End If

    End Sub

    ''' <summary>
    ''' Each call renders one page. Pages before FirstPrintPage are run through by the outer loop,
    ''' reading their records without drawing. The inner loop reads records into rows and columns
    ''' until the page is full or the reader is exhausted; then separator, page-level sheet objects
    ''' and frame are drawn. HasMorePages depends on whether the page filled up.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim ListI As Short
        Dim ZeilenZahlListe As Short
        Static ListSpalI As Short
        Dim FieldSumSpalteZ As Short
        Dim TestSeite As Boolean
        Static PrintPageComplete As Boolean

        Do
            ZeilenZahlListe = 0
            ListSpalI = 0
            SeitenNr += 1
            ' Records on pages outside the selected range are read but neither drawn nor passed to
            ' FeldInhalt, so they add nothing to FieldSums.
            TestSeite = (SeitenNr >= FirstPrintPage) And (SeitenNr <= LastPrintPage)
            PrintPageComplete = False
            Do While MyReader.Read() = True
                ZeilenZahl += 1
                If TestSeite Then
                    ' Sheet objects with a "B" type are drawn at page origin once for every record
                    ' on the page.
                    If Not IsNothing(BlattObjekte) Then
                        For ListI = 1 To UBound(BlattObjekte)
                            If Strings.Left(BlattObjekte(ListI).OType, 1) = "B" Then
                                BlattObjekte(ListI).DataF = BlattObjekte(ListI).Conte
                                PrintObject(BlattObjekte, ListI, 0, 0, e)
                            End If
                        Next ListI
                    End If
                    For ListI = 1 To UBound(ListeObjekte)
                        ListeObjekte(ListI).DataF = FeldInhalt(ListI)
                        ' "ERROR" from FeldInhalt (missing column) stops reading records for this
                        ' page.
                        If ListeObjekte(ListI).DataF = "ERROR" Then Exit Do
                        ' The separator sits at the top of the current row; it is drawn inside the
                        ' object loop, so once per list object at the same position.
                        If ListTren > 0 Then
                            Dim TrennerPen As New Drawing.Pen(Color.Black, ListTren)
                            With PrintDocument1.DefaultPageSettings
                                e.Graphics.DrawLine(TrennerPen, .Margins.Left, .Margins.Top + ListKopf + ListRecH * ZeilenZahlListe, .Margins.Left + ListWidth, .Margins.Top + ListKopf + ListRecH * ZeilenZahlListe)
                            End With
                            TrennerPen.Dispose()
                        End If
                        ' Column offset is the column index times the column width, row offset is
                        ' head height plus row index times record height.
                        PrintObject(ListeObjekte, ListI, ListWidth / ListSpal * ListSpalI, ListKopf + ListRecH * ZeilenZahlListe, e)
                    Next ListI
                End If
                ZeilenZahlListe += 1
                ' Rows per column = RecordsPerPage / ListSpal; since RecordsPerPage = rows *
                ' ListSpal, the second test only matches in the last column. With 12 per page and
                ' 2 columns: after row 6 of column 0, 12 / 1 = 12 ≠ 6, so column 1 starts; after
                ' row 6 there, 12 / 2 = 6 ends the page.
                If RecordsPerPage / ListSpal = ZeilenZahlListe Then
                    If RecordsPerPage / (ListSpalI + 1) = ZeilenZahlListe Then
                        PrintPageComplete = True
                        Exit Do
                    Else
                        ZeilenZahlListe = 0
                        ListSpalI += 1
                    End If
                End If
            Loop
        Loop While SeitenNr < FirstPrintPage

        ' letzte seite komplett drucken, Randlinien mitdrucken
        If SeitenNr = LastPrintPage Then PrintPageComplete = False
        If TestSeite Then
            ' This separator closes the last row drawn on the page.
            If ListTren > 0 Then
                Dim TrennerPen As New Drawing.Pen(Color.Black, ListTren)
                With PrintDocument1.DefaultPageSettings
                    e.Graphics.DrawLine(TrennerPen, .Margins.Left, .Margins.Top + ListKopf + ListRecH * ZeilenZahlListe, .Margins.Left + ListWidth, .Margins.Top + ListKopf + ListRecH * ZeilenZahlListe)
                End With
                TrennerPen.Dispose()
            End If
            If Not IsNothing(BlattObjekte) Then
                For ListI = 1 To UBound(BlattObjekte)
                    If Not Strings.Left(BlattObjekte(ListI).OType, 1) = "B" Then
                        ' FSum objects show the running total of the column named in Conte, looked
                        ' up by its ordinal; other non-"B" sheet objects show their fixed text.
                        If BlattObjekte(ListI).OType = "FSum" Then
                            FieldSumSpalteZ = MyReader.GetOrdinal(BlattObjekte(ListI).Conte)
                            BlattObjekte(ListI).DataF = FieldSums(FieldSumSpalteZ)
                        Else
                            BlattObjekte(ListI).DataF = BlattObjekte(ListI).Conte
                        End If
                        PrintObject(BlattObjekte, ListI, 0, 0, e)
                    End If
                Next ListI
            End If
            ' The frame encloses the whole printable area inside the margins.
            If ListRahm > 0 Then
                Dim RahmenPen As New Drawing.Pen(Color.Black, ListRahm)
                With PrintDocument1.DefaultPageSettings
                    e.Graphics.DrawRectangle(RahmenPen, .Margins.Left, .Margins.Top, ListWidth, ListHeight)
                End With
                RahmenPen.Dispose()
            End If
        End If
        e.HasMorePages = PrintPageComplete
    End Sub

    ''' <summary>
    ''' Draws one object at its design position plus the given offsets and the page margins, using a
    ''' font built from the object's style flags. Text, image, QR code, border and line are chosen
    ''' from the letters of OType, and FAlig selects alignment, currency format or aspect-preserving
    ''' images.
    ''' </summary>
    Private Sub PrintObject(ByVal Objekte() As ObjektStruktur, ByVal i As Short, ByVal XOffset As Single, ByVal YOffset As Single, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim ItemStyle As FontStyle
        Dim ObjTyp As String
        Dim ObjX, ObjY, ObjW, ObjH, ObjP As Single ' Position + Rahmen
        Dim DatText As String
        Dim DatString As SizeF = New SizeF
        Dim StringDraw As System.Drawing.StringFormat = New System.Drawing.StringFormat
        Dim LeftTopOfBox2 As RectangleF
        Dim BoxOfCircle As Rectangle
        Dim FileN As String
        ' Static across calls: remembers where the last measured text ended, so an FVar object
        ' continues right after the previous object in the sorted order.
        Static mLastXinVar As Single
        With Objekte(i)
            If .FBold Then ItemStyle = ItemStyle Or FontStyle.Bold
            If .FItal Then ItemStyle = ItemStyle Or FontStyle.Italic
            If .FLine Then ItemStyle = ItemStyle Or FontStyle.Underline
            If .FSOut Then ItemStyle = ItemStyle Or FontStyle.Strikeout
        End With
        Me.printFont = New Font(Objekte(i).FName, Objekte(i).FSize, ItemStyle)

        ObjTyp = Objekte(i).OType
        ObjX = Objekte(i).OPosX + XOffset + PrintDocument1.DefaultPageSettings.Margins.Left
        ObjY = Objekte(i).OPosY + YOffset + PrintDocument1.DefaultPageSettings.Margins.Top
        ObjW = Objekte(i).OWidt
        ObjH = Objekte(i).OHeig
        ObjP = Objekte(i).PWidt

        If ObjTyp = "FVar" Then ObjX = mLastXinVar
        LeftTopOfBox2 = New RectangleF(ObjX, ObjY, ObjW, ObjH)
        ' Inset by half the pen width so borders and ellipses stay inside the object box; a pen of
        ' 4 on a 100 x 60 box gives a 95 x 55 shape starting 2 units in.
        BoxOfCircle = New Rectangle(ObjX + ObjP / 2, ObjY + ObjP / 2, ObjW - ObjP - 1, ObjH - ObjP - 1)

        ' FAlig 4 means currency: the value is formatted as currency, aligned right and drawn red
        ' when negative.
        If Objekte(i).FAlig = 4 Then
            DatText = Format(Objekte(i).DataF, "currency")
        Else
            DatText = Objekte(i).DataF
        End If

        DatText = StripCrLf(DatText)
        DatText = SonderText(DatText)
        DatString = e.Graphics.MeasureString(DatText, printFont)
        ' Capping the measured width at the object width keeps the next FVar object from starting
        ' beyond this object's box.
        If DatString.Width > ObjW Then DatString.Width = ObjW
        mLastXinVar = ObjX + DatString.Width

        ' Values 5 and above keep the default near alignment and, unlike 1 to 4, do not get the
        ' NoWrap flag, so their text may wrap.
        Select Case Objekte(i).FAlig ' 1 = Left, 2 = Right, 3 = Center
            Case 1 'links
                StringDraw.Alignment = StringAlignment.Near
            Case 2, 4 'rechts
                StringDraw.Alignment = StringAlignment.Far
            Case 3
                StringDraw.Alignment = StringAlignment.Center
        End Select

        Dim ObjKennung As String = Strings.Left(Objekte(i).OType, 1)
        ' Fixtext, variabler und fixer Text
        If ObjKennung = "T" Then
            ' TextZeilen mit WordWrap, fixe Breite des Bereichs wird erweitert
            LeftTopOfBox2.Width = ObjW * 1.1
            StringDraw.Trimming = StringTrimming.None
        End If
        If ObjKennung = "F" Then
            StringDraw.Trimming = StringTrimming.EllipsisCharacter
        End If
        If ObjKennung = "F" Or ObjKennung = "T" Then
            If Objekte(i).FAlig < 5 Then StringDraw.FormatFlags = StringFormatFlags.NoWrap
            Dim DrawBrush As SolidBrush
            If Objekte(i).FAlig = 4 And Strings.Left(DatText, 1) = "-" Then
                DrawBrush = New SolidBrush(Drawing.Color.Red)
            Else
                DrawBrush = New SolidBrush(System.Drawing.Color.FromArgb(Objekte(i).FColr))
            End If
            e.Graphics.DrawString(DatText, printFont, DrawBrush, LeftTopOfBox2, StringDraw)
            DrawBrush.Dispose()
        End If

        ' Rechteck, Bild und Linie
        If ObjKennung = "R" Or ObjKennung = "B" Or ObjKennung = "L" Then
            Dim DrawPen As New Drawing.Pen(Color.FromArgb(Objekte(i).PColr), ObjP)
            ' For "Ru" types the drawing is clipped to an ellipse and reset afterwards. A "Q"
            ' third letter makes a QR code from the fixed text (fourth letter T) or from the field
            ' value. Otherwise Conte is used as the file when it exists, else the field value is
            ' appended to the configured images folder.
            If ObjKennung = "B" And Objekte(i).Conte <> "" Then
                Dim ImageObj1 As Drawing.Image = Nothing
                Dim BoxOfImage As New Rectangle(ObjX, ObjY, ObjW, ObjH)
                If Mid(ObjTyp, 3) = "Ru" Then
                    Dim CirclePath As New System.Drawing.Drawing2D.GraphicsPath
                    CirclePath.AddEllipse(BoxOfImage)
                    e.Graphics.SetClip(CirclePath)
                End If
                If Mid(ObjTyp, 3, 1) = "Q" Then
                    If Mid(ObjTyp, 4, 1) = "T" Then
                        ImageObj1 = GenerateQRCode(Objekte(i).Conte) ' Text aus Blatt
                    Else
                        ImageObj1 = GenerateQRCode(Objekte(i).DataF) ' Tabellenf.inhalt
                    End If
                Else
                    If IO.File.Exists(Objekte(i).Conte) Then
                        FileN = Objekte(i).Conte ' Bilddatei überschreibt
                    Else
                        FileN = PathNameLong(OptionGet("Ordner_Bilder")) & Objekte(i).DataF
                    End If
                    If IO.File.Exists(FileN) Then
                        ImageObj1 = Drawing.Image.FromFile(FileN)
                    End If
                End If
                If Not ImageObj1 Is Nothing Then
                    Dim BoxOfPic As Rectangle
                    ' FAlig 1 keeps the aspect ratio and centres the image: a 200 x 100 image in a
                    ' 100 x 100 box has ratio 2 > 1, so it is drawn 100 x 50 at a Y offset of 25;
                    ' other values stretch it to the box.
                    If Objekte(i).FAlig = 1 Then
                        Dim ratiopic As Single = ImageObj1.Width / ImageObj1.Height
                        Dim newHorW As Single
                        If ratiopic > ObjW / ObjH Then
                            newHorW = ObjW / ratiopic
                            BoxOfPic = New Rectangle(ObjX, ObjY + (ObjH - newHorW) / 2, ObjW, newHorW)
                        Else
                            newHorW = ObjH * ratiopic
                            BoxOfPic = New Rectangle(ObjX + (ObjW - newHorW) / 2, ObjY, newHorW, ObjH)
                        End If
                    Else
                        BoxOfPic = BoxOfImage
                    End If
                    e.Graphics.DrawImage(ImageObj1, BoxOfPic)
                    ImageObj1.Dispose()
                End If
                If Mid(ObjTyp, 3) = "Ru" Then e.Graphics.ResetClip()
            End If
            ' A pen width of 0 draws no border; "Re" and QR objects get a rectangle, "Ru" objects
            ' an ellipse.
            If DrawPen.Width > 0 Then
                If (Mid(ObjTyp, 3) = "Re") Or (Mid(ObjTyp, 3, 1) = "Q") Then
                    e.Graphics.DrawRectangle(DrawPen, BoxOfCircle)
                End If
                If Mid(ObjTyp, 3) = "Ru" Then
                    e.Graphics.DrawEllipse(DrawPen, BoxOfCircle)
                End If
            End If
            ' A rectangle with content shows its text centred both ways inside the box.
            If ObjKennung = "R" And Objekte(i).Conte <> "" Then
                Dim StringBrush As SolidBrush = New SolidBrush(System.Drawing.Color.FromArgb(Objekte(i).FColr))
                StringDraw.Alignment = StringAlignment.Center
                StringDraw.LineAlignment = StringAlignment.Center
                e.Graphics.DrawString(DatText, printFont, StringBrush, LeftTopOfBox2, StringDraw)
                StringBrush.Dispose()
            End If
            ' Horizontal lines run through the vertical middle of the box, vertical lines through
            ' its horizontal middle.
            If ObjTyp = "LinH" Then e.Graphics.DrawLine(DrawPen, ObjX, ObjY + ObjH \ 2, ObjX + ObjW, ObjY + ObjH \ 2)
            If ObjTyp = "LinV" Then e.Graphics.DrawLine(DrawPen, ObjX + ObjW \ 2, ObjY, ObjX + ObjW \ 2, ObjY + ObjH)
            DrawPen.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Appends one parsed designer line to the given array, or empties it when passed "Reset". The
    ''' counter is a single static shared by every array, so "Reset" must be called before filling
    ''' each new array, as DruckStart does. The line needs at least five fields and a ";FName" part.
    ''' </summary>
    Public Sub ZeileToObjekte(ByRef Objekte() As ObjektStruktur, ByVal Zeile As String)
        Static ListLast As Short
        Dim TextT As String = ""
        Dim TextO As String = ""
        Dim FontN As String = ""
        Dim FontA As Integer '1 left, 2 right, 3 center
        Dim FontS As Single
        Dim FontB, FontI, FontL, FontO As Boolean
        Dim FontC As Integer
        Dim PenC As Integer
        If Zeile = "Reset" Then
            Objekte = Nothing
            ListLast = 0
            Exit Sub
        End If
        ListLast += 1
        ReDim Preserve Objekte(ListLast)
        Dim ListW As Single
        Dim EingabeZeile() As String
        EingabeZeile = Split(Zeile, ";")
        Objekte(ListLast).OType = EingabeZeile(0)
        ' Each of the four position and size fields carries a six-character label before its
        ' number, so Mid from position 7 keeps only the number.
        Objekte(ListLast).OPosX = Mid(EingabeZeile(1), 7)
        Objekte(ListLast).OPosY = Mid(EingabeZeile(2), 7)
        Objekte(ListLast).OWidt = Mid(EingabeZeile(3), 7)
        Objekte(ListLast).OHeig = Mid(EingabeZeile(4), 7)
        ' The type plus everything from ";FName" on is handed to LabPicTagsToVar, which returns
        ' the font, alignment, pen and content values through its ByRef arguments.
        LabPicTagsToVar(EingabeZeile(0) + Mid(Zeile, InStr(Zeile, ";FName")), TextO, FontN, FontA, FontS, FontB, FontI, FontL, FontO, FontC, ListW, PenC, TextT)
        Objekte(ListLast).FName = FontN
        Objekte(ListLast).FAlig = FontA
        Objekte(ListLast).FSize = FontS
        Objekte(ListLast).FBold = FontB
        Objekte(ListLast).FItal = FontI
        Objekte(ListLast).FLine = FontL
        Objekte(ListLast).FSOut = FontO
        Objekte(ListLast).FColr = FontC
        Objekte(ListLast).PWidt = ListW
        Objekte(ListLast).PColr = PenC
        Objekte(ListLast).Conte = TextT
    End Sub

    ''' <summary>
    ''' Text-file counterpart of PrintPage using the reader DruckStart opened. Per page it buffers
    ''' the list objects of each record through WriteObject, then every sheet object, and
    ''' WriteStoredObjects turns the buffer into text lines; "----" separates pages. Pages continue
    ''' until SeitenNr reaches SeitenZahl, with GetSeitenzahl resetting SeitenNr to 0.
    ''' </summary>
    Private Sub PrintToFile()
        Dim ListI As Short
        Dim FieldSumSpalteZ As Short
        Static ListSpalI As Short
        Static PrintPageComplete As Boolean

        Me.SaveFileDialog1.Title = "Drucktext in Datei schreiben"
        Me.SaveFileDialog1.Filter = "Datei (*.TXT)|*.TXT|Alle Dateien|*.*"
        If Me.SaveFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim FileName As String = Me.SaveFileDialog1.FileName
        If Not FileName = "" Then
            ' The chosen file is overwritten, not appended to, and written with the program's
            ' global encoding.
            PrintFile = New System.IO.StreamWriter(FileName, False, Module1.GloEncoding)
            GetSeitenzahl()
            ZeilenZahl = 0
            Do While SeitenNr < SeitenZahl
                Dim ZeilenZahlListe As Short = 0
                ListSpalI = 0
                SeitenNr += 1
                PrintPageComplete = False
                ' Row and column switching works exactly as in PrintPage; every page is written
                ' here, since there is no page range.
                Do While MyReader.Read() = True
                    ZeilenZahl += 1
                    For ListI = 1 To UBound(ListeObjekte)
                        ListeObjekte(ListI).DataF = FeldInhalt(ListI)
                        If Me.ListeObjekte(ListI).DataF = "ERROR" Then Exit Do
                        WriteObject(ListeObjekte, ListI, ListWidth / ListSpal * ListSpalI, ListKopf + ListRecH * ZeilenZahlListe)
                    Next ListI
                    ZeilenZahlListe += 1
                    If RecordsPerPage / ListSpal = ZeilenZahlListe Then
                        If RecordsPerPage / (ListSpalI + 1) = ZeilenZahlListe Then
                            PrintPageComplete = True
                            Exit Do
                        Else
                            ZeilenZahlListe = 0
                            ListSpalI += 1
                        End If
                    End If
                Loop
                If Not IsNothing(BlattObjekte) Then
                    For ListI = 1 To UBound(BlattObjekte)
                        ' Unlike PrintPage, "B" sheet objects are written once per page together
                        ' with the rest.
                        If BlattObjekte(ListI).OType = "FSum" Then
                            FieldSumSpalteZ = MyReader.GetOrdinal(BlattObjekte(ListI).Conte)
                            BlattObjekte(ListI).DataF = FieldSums(FieldSumSpalteZ)
                        Else
                            BlattObjekte(ListI).DataF = BlattObjekte(ListI).Conte
                        End If
                        WriteObject(BlattObjekte, ListI, 0, 0)
                    Next ListI
                End If
                WriteStoredObjects()
                PrintFile.WriteLine("----")
            Loop
            MyReader.Close()
            PrintFile.Close()
            MessageBox.Show("Fertig!", FileName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Buffers one object as a positioned text item instead of drawing it. Y is the object's bottom
    ''' edge plus offset and top margin, so objects sharing a baseline end up on the same text line.
    ''' Rectangle types always use their fixed text.
    ''' </summary>
    Private Sub WriteObject(ByVal Objekte() As ObjektStruktur, ByVal i As Short, ByVal XOffset As Single, ByVal YOffset As Single)
        Dim DatText As String
        If Objekte(i).FAlig = 4 Then
            DatText = Format(Val(Objekte(i).DataF), "currency")
        Else
            DatText = Objekte(i).DataF
        End If
        DatText = SonderText(DatText)
        If Strings.Left(Objekte(i).OType, 1) = "R" Then DatText = Objekte(i).Conte
        LastLineToWrite += 1
        LinesToWrite(LastLineToWrite).OTyp = Objekte(i).OType
        LinesToWrite(LastLineToWrite).OPosX = Objekte(i).OPosX + XOffset + PrintDocument1.DefaultPageSettings.Margins.Left
        LinesToWrite(LastLineToWrite).OPosY = Objekte(i).OPosY + Objekte(i).OHeig + YOffset + PrintDocument1.DefaultPageSettings.Margins.Top
        LinesToWrite(LastLineToWrite).OWidth = Objekte(i).OWidt
        LinesToWrite(LastLineToWrite).OAlign = Objekte(i).FAlig
        LinesToWrite(LastLineToWrite).OText = DatText
    End Sub

    ''' <summary>
    ''' Sorts the buffered items of one page by Y and then X, groups equal Y values into one text
    ''' line and places each item at column X / 8. Vertical gaps become blank lines of 40 units
    ''' each; afterwards the buffer and the static last-Y value are reset for the next page.
    ''' </summary>
    Private Sub WriteStoredObjects()
        ' Zweiig bedeutet 10 Zeichen = 1,25 Zoll usw.
        Dim i, j, LineI As Short
        Dim WriteText As String
        Dim FileLine As String = ""
        Dim NewString As String
        Dim LenText As Short
        Dim PosAnf As Short
        Dim LenObj As Short
        Dim LeftSpac As Short
        Dim PosSpac As Short
        Dim HWidth As Short = 8
        Dim HHeigt As Short = 40
        Static mLastYOfLine As Single
        ' Same five-digit string key and insertion sort as in DruckStart, with index 0 as swap
        ' slot.
        For i = 2 To LastLineToWrite
            For j = i To 2 Step -1
                NewString = Format(LinesToWrite(j - 1).OPosY, "00000") + Format(LinesToWrite(j - 1).OPosX, "00000")
                If Format(LinesToWrite(j).OPosY, "00000") + Format(LinesToWrite(j).OPosX, "00000") >= NewString Then Exit For
                LinesToWrite(0) = LinesToWrite(j - 1)
                LinesToWrite(j - 1) = LinesToWrite(j)
                LinesToWrite(j) = LinesToWrite(0)
            Next j
        Next i

        For i = 1 To LastLineToWrite
            ' A new Y flushes the current line; a gap of 120 between the previous and new Y then
            ' adds 120 \ 40 = 3 blank lines. The first item only records its Y.
            If LinesToWrite(i).OPosY <> mLastYOfLine Then
                If i > 1 Then
                    PrintFile.WriteLine(FileLine)
                    FileLine = ""
                    For LineI = 1 To (LinesToWrite(i).OPosY - mLastYOfLine) \ HHeigt
                        PrintFile.WriteLine("")
                    Next LineI
                End If
                mLastYOfLine = LinesToWrite(i).OPosY
            End If

            WriteText = LinesToWrite(i).OText
            ' Widths and positions become character counts, rounded on assignment to Short: width
            ' 160 gives 20 characters, X 180 gives column 22 (22.5 rounds to even).
            LenObj = LinesToWrite(i).OWidth / HWidth
            PosAnf = LinesToWrite(i).OPosX / HWidth
            LenText = Len(WriteText)
            LeftSpac = LenObj - LenText
            If LeftSpac < 0 Then LeftSpac = 0
            PosSpac = PosAnf - Len(FileLine)
            If PosSpac < 0 Then PosSpac = 0
            ' Fixed fields and sums are cut or padded to their width by alignment. The line is cut
            ' back to the start column first, so a field overwrites overflow from the field before
            ' it.
            If LinesToWrite(i).OTyp = "FFix" Or LinesToWrite(i).OTyp = "FSum" Then
                If LenText > LenObj Then
                    WriteText = Strings.Left(WriteText, LenObj)
                Else
                    Select Case LinesToWrite(i).OAlign
                        Case 1 ' Left
                            WriteText = WriteText + Space(LeftSpac)
                        Case 2, 4 ' Right
                            WriteText = Space(LeftSpac) + WriteText
                        Case 3 ' Center
                            ' An odd padding is split unevenly after rounding: 5 spaces give 2 on
                            ' each side (2.5 rounds to even), so the text ends one column short.
                            WriteText = Space(LeftSpac / 2) + WriteText + Space(LeftSpac / 2)
                    End Select
                End If
                If Len(FileLine) > PosAnf Then
                    FileLine = Strings.Left(FileLine, PosAnf)
                End If
                FileLine = FileLine + Space(PosSpac) + WriteText
            End If
            ' Variable fields follow the previous text after one space, ignoring their own X.
            If LinesToWrite(i).OTyp = "FVar" Then
                FileLine = RTrim(FileLine) + " " + WriteText
            End If
            If LinesToWrite(i).OTyp = "Text" Then
                FileLine = FileLine + Space(PosSpac) + WriteText
            End If
            'Mitgliederliste und Ortsliste
            If Strings.Left(LinesToWrite(i).OTyp, 1) = "R" Then
                FileLine = Space(LeftSpac / 2) + WriteText + Space(LeftSpac / 2)
            End If
        Next i
        PrintFile.WriteLine(FileLine)

        LastLineToWrite = 0
        mLastYOfLine = 0
        ' Clears 500 buffer entries starting at index 1; LastLineToWrite = 0 already makes
        ' WriteObject start over at index 1.
        Array.Clear(LinesToWrite, 1, 500)
    End Sub

    ''' <summary>
    ''' Returns the display value of a list object for the reader's current row. F objects, and B
    ''' objects whose Conte holds no backslash, read the column named by Conte (DBNull gives ""),
    ''' and F values are converted and summed by column type. Everything else returns Conte as fixed
    ''' text. Any exception shows a message and returns "ERROR", which makes callers abort the
    ''' record loop.
    ''' </summary>
    Private Function FeldInhalt(ByVal ListI As Short) As String
        Const DataSep As String = "\"
        Dim FeldArt As String
        Dim FeldNr As Short
        Try 'man könnte auch prüfen ob das Datenfeld exsistiert
            Dim ObjTyp As String = ListeObjekte(ListI).OType
            Dim ObjArt As String = Strings.Left(ListeObjekte(ListI).OType, 1)
            If ObjArt = "F" Or (ObjArt = "B" And InStr(ListeObjekte(ListI).Conte, DataSep) = 0) Then
                ' -> Feld drucken
                If IsDBNull(MyReader.Item(ListeObjekte(ListI).Conte)) Then
                    FeldInhalt = ""
                Else
                    FeldInhalt = MyReader.Item(ListeObjekte(ListI).Conte)
                End If
                ' A value of "-" is returned as it is, without conversion or summing.
                If ObjArt = "F" And Not FeldInhalt = "-" Then
                    ' Ist es eine Zahl ? (Dez, Ganz oder Curr)
                    FeldNr = MyReader.GetOrdinal(ListeObjekte(ListI).Conte)

                    ' Only FFix and FVar objects add to FieldSums: Decimal and Int16/Int32 columns
                    ' add their value, any other type adds 1 per record, so a sum over a text
                    ' column counts rows.
                    If ObjTyp = "FFix" Or ObjTyp = "FVar" Then
                        FeldArt = MyReader.GetFieldType(FeldNr).ToString
                        If FeldArt = "System.Boolean" Then
                            If UCase(FeldInhalt) = "TRUE" Then
                                FeldInhalt = "[X]"
                            Else
                                FeldInhalt = "[  ]"
                            End If
                        End If
                        ' Decimal values are reformatted with two decimals before CDec adds them
                        ' to the column total.
                        If FeldArt = "System.Decimal" Then
                            FeldInhalt = Format(FeldInhalt, "Standard")
                            If FeldInhalt <> "" Then FieldSums(FeldNr) = FieldSums(FeldNr) + CDec(FeldInhalt)
                        Else
                            If FeldArt = "System.Int32" Or FeldArt = "System.Int16" Then
                                If FeldInhalt <> "" Then FieldSums(FeldNr) = FieldSums(FeldNr) + CInt(FeldInhalt)
                            Else
                                FieldSums(FeldNr) = FieldSums(FeldNr) + 1
                            End If
                        End If
                    End If
                    ' An FSum list object shows the total so far of its column, which only grows
                    ' through FFix or FVar objects on the same column; FeldNr is set above, as
                    ' FSum starts with F.
                    If ObjTyp = "FSum" Then
                        FeldInhalt = FieldSums(FeldNr)
                    End If
                End If
            Else
                FeldInhalt = ListeObjekte(ListI).Conte
            End If
        Catch ex As Exception
            MessageBox.Show("Das Datenfeld: ''" & ListeObjekte(ListI).Conte & "''" & vbCrLf & "existiert nicht." & vbCrLf & "Bitte ändern Sie den Namen des Datenfeldes.", "Datenfeld drucken", MessageBoxButtons.OK, MessageBoxIcon.Error)
            FeldInhalt = "ERROR"
        End Try
    End Function

    ''' <summary>
    ''' Replaces the placeholders for record count, page number, page total and today's date. Str
    ''' puts a leading space before positive numbers, so page 3 becomes " 3". "{Seite}" cannot match
    ''' inside "{Seiten}" because of the closing brace.
    ''' </summary>
    Private Function SonderText(ByVal S As String) As String
        S = S.Replace("{Zeilen}", Str(ZeilenZahl))
        S = S.Replace("{Seite}", Str(SeitenNr))
        S = S.Replace("{Seiten}", Str(SeitenZahl))
        S = S.Replace("{Datum}", DateValue(Now))
        S = S.Replace("{Datum }", DateValue(Now))
        Return S
    End Function


#End Region

#Region "Proc Layout"

    ''' <summary>
    ''' Ticks every 4 pixels reaching x = 22: normal ticks start at 10, every fifth at 8 and every
    ''' tenth at 0. Blue numbers are drawn every 40 pixels, at each tenth tick.
    ''' </summary>
    Private Sub Lineal_V_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Lineal_V.Paint
        ' Draws the Breitenlineal vertical.
        Dim Seite, Maszeinheit As Integer
        Dim Stift As New Pen(Drawing.Color.Black, 1)
        With e.Graphics
            .DrawLine(Stift, 22, 0, 22, Lineal_V.Height)
            For Seite = 1 To Lineal_V.Height / 4
                If Seite Mod 5 <> 0 Then
                    Maszeinheit = 10
                ElseIf Seite Mod 10 = 0 Then
                    Maszeinheit = 0
                Else
                    Maszeinheit = 8
                End If
                .DrawLine(Stift, Maszeinheit, Seite * 4, 22, Seite * 4)
            Next
        End With
        Stift.Dispose()

        ' Draw numbers.
        printFont = New Font("Arial", 11, FontStyle.Bold)

        For Seite = 1 To Lineal_V.Height / 40
            e.Graphics.DrawString(Str(Seite), printFont, Brushes.Blue, 0, Seite * 40, New StringFormat())
        Next
    End Sub

    ''' <summary>
    ''' Horizontal counterpart of the vertical ruler with the same tick pattern, drawn down to y =
    ''' 22.
    ''' </summary>
    Private Sub Lineal_H_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Lineal_H.Paint
        ' Draws the Breitenlineal horizontal.
        Dim Seite, Maszeinheit As Integer
        Dim Stift As New Pen(Drawing.Color.Black, 1)
        With e.Graphics
            .DrawLine(Stift, 0, 22, Lineal_H.Width, 22)
            For Seite = 1 To Lineal_H.Width / 4
                If Seite Mod 5 <> 0 Then
                    Maszeinheit = 10
                ElseIf Seite Mod 10 = 0 Then
                    Maszeinheit = 0
                Else
                    Maszeinheit = 8
                End If
                .DrawLine(Stift, Seite * 4, Maszeinheit, Seite * 4, 22)
            Next
        End With
        Stift.Dispose()

        ' draw numbers.
        printFont = New Font("Arial", 11, FontStyle.Bold)
        For Seite = 1 To Lineal_H.Width / 40
            e.Graphics.DrawString(Str(Seite), printFont, Brushes.Blue, Seite * 40, 0, New StringFormat())
        Next
    End Sub

    ''' <summary>
    ''' While the left button is held, the marker follows the mouse, offset by 8 for the grab point
    ''' inside the handle. SetListbereiche then reads the new band heights back from the markers.
    ''' </summary>
    Private Sub picRandUnten_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picRandUnten.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            picRandUnten.Top += e.Y - 8
            SetListbereiche()
        End If
    End Sub

    Private Sub picRandMitte_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picRandMitte.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            picRandMitte.Top += e.Y - 8
            SetListbereiche()
        End If
    End Sub

    Private Sub picRandOben_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picRandOben.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            picRandOben.Top += e.Y - 8
            SetListbereiche()
        End If
    End Sub

    ''' <summary>
    ''' Markers sit 7 above each band border: head 80, record 120 and foot 80 put them at 73, 193
    ''' and 273.
    ''' </summary>
    Public Sub ListParaToRand()
        picRandOben.Top = ListKopf - 7
        picRandMitte.Top = ListKopf + ListRecH - 7
        picRandUnten.Top = ListKopf + ListRecH + ListFuss - 7
        Lineal_H.Invalidate()
    End Sub

    ''' <summary>
    ''' In sheet view the markers show the end of the head, the start of the foot and the end of the
    ''' printable area.
    ''' </summary>
    Private Sub BlattParaToRand()
        picRandOben.Top = ListKopf - 7
        picRandMitte.Top = ListHeight - ListFuss - 7
        picRandUnten.Top = ListHeight - 7
    End Sub

    ''' <summary>
    ''' Sizes the visible designer. In sheet view it spans the whole printable area and gets the
    ''' head and foot bounds. In list view the band heights are read back from the marker positions,
    ''' the inverse of ListParaToRand: 73 + 7 = 80, 193 - 80 + 7 = 120, 273 - 80 - 120 + 7 = 80. The
    ''' list designer is one column wide.
    ''' </summary>
    Private Sub SetListbereiche()

        picHintergrund.Width = ListWidth ' 8.267 Zoll - 2 * 0,1170 Zoll (=Rand) * 96 dpi
        picBlatt.Bereich1 = ListKopf

        If radBlatt.Checked Then ' Blattseite
            picBlatt.Width = ListWidth + 1
            picHintergrund.Height = ListHeight + 2
            picBlatt.Top = -1
            picBlatt.Height = ListHeight + 2
            picBlatt.Bereich1 = ListKopf
            picBlatt.Bereich2 = ListHeight - ListFuss
            picBlatt.Refresh()
        Else ' aktuelle Listenzeile
            ListKopf = picRandOben.Top + 7
            ListRecH = picRandMitte.Top - ListKopf + 7
            ListFuss = picRandUnten.Top - ListKopf - ListRecH + 7
            picHintergrund.Height = ListKopf + ListRecH + ListFuss + 2
            picListe.Width = ListWidth / ListSpal
            picListe.Top = ListKopf
            picListe.Height = ListRecH + 1
            picBlatt.Bereich1 = 0
            picBlatt.Bereich2 = 0
            picListe.Refresh()
        End If
        ' Scroll ranges follow the background size just set.
        HScroll1.Maximum = picHintergrund.Width
        VScroll1.Maximum = picHintergrund.Height

    End Sub

    ''' <summary>
    ''' The button's image index picks the object type the designers place next. Indexes 6 and 7
    ''' change the grid of both designers by 2 and leave the type empty.
    ''' </summary>
    Private Sub Tools_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles Tools.ButtonClick
        Dim ButtonNr As Short = e.Button.ImageIndex
        Dim StateV As String = ""

        Select Case ButtonNr
            Case 0 : StateV = "FFix"
            Case 1 : StateV = "Text"
            Case 2 : StateV = "RaRe"
            Case 3 : StateV = "LinH"
            Case 4 : StateV = "LinV"
            Case 5 : StateV = "Delt"
            Case 6 : picListe.Raster -= 2 : picBlatt.Raster -= 2 ' verkleinern
            Case 7 : picListe.Raster += 2 : picBlatt.Raster += 2 ' vergrößern
        End Select

        picListe.ObjType = StateV
        picBlatt.ObjType = StateV

    End Sub

    ''' <summary>
    ''' Unpushes the eight tool buttons and clears the pending object type in both designers.
    ''' </summary>
    Private Sub Tools_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Tools.MouseDown
        Dim ButtonI As Short = 0

        For ButtonI = 0 To 7
            Tools.Buttons(ButtonI).Pushed = False
        Next ButtonI

        picListe.ObjType = ""
        picBlatt.ObjType = ""

    End Sub

    ''' <summary>
    ''' After the page setup dialog the printable area is recomputed and markers and design area are
    ''' moved to match.
    ''' </summary>
    Private Sub btnPageSetUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPageSetUp.Click
        PrintPageSetupDialog(PrintDocument1)
        With PrintDocument1.DefaultPageSettings
            ListHeight = .Bounds.Height - .Margins.Top - .Margins.Bottom
            ListWidth = .Bounds.Width - .Margins.Left - .Margins.Right
            ListParaToRand()
            SetListbereiche()
        End With
    End Sub

    ''' <summary>
    ''' The chosen font becomes the default for both designers and is saved when the form closes.
    ''' </summary>
    Private Sub btnFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFont.Click
        Dim ObjFont As Font
        Me.FontDialog1.ShowEffects = False
        ObjFont = New Font(picListe.Font, picListe.Font.Style)
        Me.FontDialog1.Font = ObjFont
        If Me.FontDialog1.ShowDialog = DialogResult.OK Then
            ObjFont = New Font(Me.FontDialog1.Font, FontDialog1.Font.Style)
            Me.picListe.Font = ObjFont
            Me.picBlatt.Font = ObjFont
        End If

    End Sub

    ''' <summary>
    ''' Preview, printer and text file map to DruckStart modes 1, 2 and 3.
    ''' </summary>
    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        DruckStart(1)
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        DruckStart(2)
    End Sub

    Private Sub btnTextFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTextFile.Click
        DruckStart(3)
    End Sub

    Private Sub MyCL_MyClick() Handles MyCL.MyClick
        Me.Close()
    End Sub

#End Region

#Region "Proc Image"

    ''' <summary>
    ''' Shifts the sheet left by the scroll value and keeps the horizontal ruler aligned with its
    ''' left edge, stretched to the container's right edge.
    ''' </summary>
    Private Sub HScroll1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScroll1.Scroll
        picHintergrund.Left = BlattOffs - e.NewValue
        Lineal_H.Left = picContainer.Left + picHintergrund.Left
        Lineal_H.Width = picContainer.Width + picContainer.Left - Lineal_H.Left 'Schattenrand
        SetListbereiche()
    End Sub

    Private Sub VScroll1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScroll1.Scroll
        SetScroll()
    End Sub

    ''' <summary>
    ''' Vertical counterpart of the horizontal scroll handling; DrawBlattListe also calls it after
    ''' resetting the scroll bar to 0.
    ''' </summary>
    Private Sub SetScroll()
        picHintergrund.Top = BlattOffs - VScroll1.Value
        Lineal_V.Top = picContainer.Top + picHintergrund.Top
        Lineal_V.Height = picContainer.Height + picContainer.Top - Lineal_V.Top 'Schattenrand
        SetListbereiche()
    End Sub

#End Region

#Region "Proc Liste"

    ''' <summary>
    ''' Sources chosen through MyQSelection are handled by SetMiGrQuery. For the others the
    ''' selection control is disabled, the user may reset the design, and plan and account exports
    ''' are computed before their export tables are queried.
    ''' </summary>
    Private Sub radDatenQuelle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radMitglieder.Click, radKonten.Click, radHPlan.Click, radKassenbuch.Click, radGruppen.Click, radZähler.Click, radNotizen.Click
        If radMitglieder.Checked Or radGruppen.Checked Or radKassenbuch.Checked _
                Or radNotizen.Checked Then
            SetMiGrQuery()
            Exit Sub
        End If
        Me.MyQSelection.Enabled = False
        If radHPlan.Checked Then
            BeschreibungLöschenFrage()
            Berechnen_Plan(True, 0)
            GloListenSQL = "SELECT * FROM HaushaltsplanExport"
        End If
        If radKonten.Checked Then
            BeschreibungLöschenFrage()
            Call Berechnen_Konten(True, 0)
            GloListenSQL = "SELECT * FROM KontenplanExport"
        End If
        If radZähler.Checked Then
            BeschreibungLöschenFrage()
            GloListenSQL = GetQueryZähler(False)
        End If
        ShowQuery()
    End Sub

    Private Sub MyQSelection_MyRefChanged() Handles MyQSelection.MyRefChanged
        SetMiGrQuery()
    End Sub

    ''' <summary>
    ''' Points MyQSelection at the table of the chosen source and builds the query for it from the
    ''' selection's MyRefValue; each source first offers to reset the design.
    ''' </summary>
    Private Sub SetMiGrQuery()
        Me.MyQSelection.Enabled = True
        If radGruppen.Checked Then
            MiGrTableName = "Gruppen"
            Dim SQL As String = GloGuQuery
            Dim SQLFv As String = GloGuFvQuery ' unbenutzt
        End If
        If radMitglieder.Checked Then
            MiGrTableName = "Mitglieder"
            Dim SQL As String = GloMiQuery
            Dim SQLFv As String = GloMiFvQuery ' unbenutzt
        End If
        If radKassenbuch.Checked Then
            MiGrTableName = "Kassenbuch"
            Dim SQL As String = GloKBQuery
            Dim SQLFv As String = GloKBFvQuery ' unbenutzt
        End If
        Me.MyQSelection.MyTable = MiGrTableName
        If radMitglieder.Checked Or radGruppen.Checked Then
            BeschreibungLöschenFrage()
            GloListenSQL = GetMGSelectedQuery(MyQSelection.MyRefValue, True, MiGrTableName)
        End If
        If radNotizen.Checked Then
            BeschreibungLöschenFrage()
            GloListenSQL = GetNZSelectedQuery(MyQSelection.MyRefValue, False, "Notizen")
        End If
        If radKassenbuch.Checked Then
            BeschreibungLöschenFrage()
            GloListenSQL = GetKBSelectedQuery(MyQSelection.MyRefValue, True)
        End If
        ShowQuery()
    End Sub

    ''' <summary>
    ''' Asks only when a query is already shown; on Yes both designers are wiped and band sizes,
    ''' columns, frame and separator return to the field defaults.
    ''' </summary>
    Private Sub BeschreibungLöschenFrage()
        If Me.texSQL.Text <> "" Then
            If MessageBox.Show("Entwurfsbereich zurücksetzen?", "Neue Datenquelle", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                picListe.Wipe()
                picBlatt.Wipe()
                ListKopf = 80
                ListRecH = 120
                ListFuss = 80
                ListSpal = 1
                ListRahm = 0
                ListTren = 0
                ListParaToRand()
                SetListbereiche()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts a blank design; when the new-list dialog returns OK, its description text is loaded
    ''' exactly like a stored one.
    ''' </summary>
    Private Sub btnNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNeu.Click
        picListe.Wipe()
        picBlatt.Wipe()
        Dim fDruckNeu As New frmDruck_Neu
        If fDruckNeu.ShowDialog() = DialogResult.OK Then
            Call ListeToObjects(fDruckNeu.Liste)
        End If
    End Sub

    ''' <summary>
    ''' Edits the description of the recordset's current row, the one ListeLesen last found. If
    ''' confirmed it is written back and reloaded; any error jumps to the end without a message.
    ''' </summary>
    Private Sub btnListenbeschreibung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnListenbeschreibung.Click
        Dim TextOk As Boolean = True
        Dim ListT As String

        On Error GoTo Serror
        ListT = adoRSetList.Fields(1).Value
        Dim TextForm As New frmTextEditor
        TextForm.Start(TextOk, ListT, "")
        If TextOk Then
            If MessageBox.Show("Korrekturen an der Beschreibung können die Liste zerstören!!" & vbCrLf & vbCrLf & "Sollen die Änderungen übernommen werden?", "Listenbeschreibung geändert!", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                adoRSetList.Fields(1).Value = ListT
                adoRSetList.Update()
                ListeLesen(lisStoredListen.Text)
            End If
        End If
Serror:
    End Sub

    ''' <summary>
    ''' The replace question is asked only when the list designer already has objects and the form
    ''' is not in reduced mode.
    ''' </summary>
    Private Sub lisStoredListen_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lisStoredListen.SelectedIndexChanged
        If picListe.ObjektExist() And Not ((GloFunctionReduc And 2) = 2) Then
            If MessageBox.Show("Wollen Sie die aktuelle Liste ersetzen?", "Liste lesen", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ListeLesen(lisStoredListen.Text)
            End If
        Else
            ListeLesen(lisStoredListen.Text)
        End If
    End Sub

    ''' <summary>
    ''' Searches from the first row for the selected name and stops at the first match, whether or
    ''' not the user confirms the delete, then refills the list box.
    ''' </summary>
    Private Sub btnListLöschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnListLöschen.Click
        adoRSetList.MoveFirst()

        Do
            If "" & adoRSetList.Fields(0).Value = "" & lisStoredListen.SelectedItem Then
                If MessageBox.Show("Wollen Sie die Liste " & lisStoredListen.SelectedItem & " wirklich löschen ?", "Liste löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    adoRSetList.Delete(ADODB.AffectEnum.adAffectCurrent)
                    Exit Do
                Else
                    Exit Do
                End If
            End If
            adoRSetList.MoveNext()
        Loop While Not adoRSetList.EOF
        Call ListeFill()
    End Sub

    Private Sub btnDravidor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        adoRSetList.AddNew()
        adoRSetList.Fields(0).Value = "Mitgliederverzeichnis"
        adoRSetList.Fields(1).Value = GetNormListe("Mitgliederverzeichnis")
        adoRSetList.UpdateBatch(ADODB.AffectEnum.adAffectAll)
    End Sub

    ''' <summary>
    ''' Refills the list box with every stored name. On BOF, as a freshly opened empty table
    ''' reports, it first seeds standard lists from GetNormListe: two in Dravidor mode, otherwise
    ''' ten, saved in one batch.
    ''' </summary>
    Private Sub ListeFill()
        lisStoredListen.Items.Clear()
        If adoRSetList.BOF Then
            If GloDravidor Then
                adoRSetList.AddNew()
                adoRSetList.Fields(0).Value = "Mitgliederverzeichnis"
                adoRSetList.Fields(1).Value = GetNormListe("MGV")

                adoRSetList.AddNew()
                adoRSetList.Fields(0).Value = "Ortsverzeichnis"
                adoRSetList.Fields(1).Value = GetNormListe("MGVO")

            Else
                adoRSetList.AddNew()
                adoRSetList.Fields(0).Value = "Mitgliederliste 1-Zl."
                adoRSetList.Fields(1).Value = GetNormListe("Mitglieder1")

                adoRSetList.AddNew()
                adoRSetList.Fields(0).Value = "Mitgliederliste 3-Zl."
                adoRSetList.Fields(1).Value = GetNormListe("Mitglieder3")

                adoRSetList.AddNew()
                adoRSetList.Fields(0).Value = "Mitgliedsbeiträge 1-Sp."
                adoRSetList.Fields(1).Value = GetNormListe("Beiträge1")


                adoRSetList.AddNew()
                adoRSetList.Fields(0).Value = "Mitgliedsbeiträge 2-Sp."
                adoRSetList.Fields(1).Value = GetNormListe("Beiträge2")

                adoRSetList.AddNew()
                adoRSetList.Fields(0).Value = "Adressaufkleber 3-Sp."
                adoRSetList.Fields(1).Value = GetNormListe("Adressen3")

                adoRSetList.AddNew()
                adoRSetList.Fields(0).Value = "Adressaufkleber 4-Sp."
                adoRSetList.Fields(1).Value = GetNormListe("Adressen4")

                adoRSetList.AddNew()
                adoRSetList.Fields(0).Value = "Alle Mitglieder 1-Sp."
                adoRSetList.Fields(1).Value = GetNormListe("Einspaltig")

                adoRSetList.AddNew()
                adoRSetList.Fields(0).Value = "Alle Mitglieder 2-Sp."
                adoRSetList.Fields(1).Value = GetNormListe("Zweispaltig")

                adoRSetList.AddNew()
                adoRSetList.Fields(0).Value = "Kassenbuch"
                adoRSetList.Fields(1).Value = GetNormListe("Kassenbuch")

                adoRSetList.AddNew()
                adoRSetList.Fields(0).Value = "Haushaltsplan"
                adoRSetList.Fields(1).Value = GetNormListe("Haushalt")
            End If
            adoRSetList.UpdateBatch(ADODB.AffectEnum.adAffectAll)
        End If
        ' Requery picks up rows added or deleted before; the loop reads the first row before
        ' testing EOF, so it needs at least one row.
        adoRSetList.Requery()
        adoRSetList.MoveFirst()
        Do
            lisStoredListen.Items.Add(adoRSetList.Fields(0).Value)
            adoRSetList.MoveNext()
        Loop While Not (adoRSetList.EOF)

    End Sub

    ''' <summary>
    ''' Finds the stored list by name, with single quotes doubled for the Find criterion. On a match
    ''' it loads it and leaves the recordset on that row, which btnListenbeschreibung_Click relies
    ''' on.
    ''' </summary>
    Private Sub ListeLesen(ByVal LName As String)
        ' bei Übernahme der Liste könnte man zeitsparender die Ritze und Zeiger auch in den Listenlabel mit Catch = "Zeiger" übertragen

        If LName = "" Then Exit Sub

        adoRSetList.MoveFirst()
        adoRSetList.Find("[Name] = '" & Replace(LName, "'", "''") & "'", 0, ADODB.SearchDirectionEnum.adSearchForward)
        If Not adoRSetList.EOF Then
            texStoredListen.Text = LName
            Call ListeToObjects(adoRSetList.Fields(1).Value)
        End If
    End Sub

    ''' <summary>
    ''' Parses a description in the fixed order [Daten], [PSetup], [Liste], [Blatt]. A wrong header
    ''' reports expected and actual text and stops, keeping whatever was loaded up to that point.
    ''' </summary>
    Friend Sub ListeToObjects(ByVal Liste As String)
        Dim i As Short
        Dim TextVar As String
        Dim oRE As clsListExtract
        Dim PaSize As Printing.PaperSize = New Printing.PaperSize("Meins", 826, 1169)
        oRE = New clsListExtract
        picListe.Wipe()
        picBlatt.Wipe()
        oRE.liste = Liste
        TextVar = oRE.GetNext
        If TextVar <> "[Daten]" Then
            Call Listenbeschreibungsfehler("[Daten]", TextVar)
            Exit Sub
        End If
        GloListenSQL = ""
        Do
            TextVar = oRE.GetNext
            ' All lines up to the next header are joined without separators into the query.
            If Strings.Left(TextVar, 1) <> "[" Then GloListenSQL = GloListenSQL & TextVar
        Loop While Strings.Left(TextVar, 1) <> "["
        ShowQuery()
        ' The export tables are rebuilt when the query reads them, so the loaded list sees current
        ' figures.
        If InStr(GloListenSQL, "HaushaltsplanExport") > 0 Then Call Berechnen_Plan(True, 0)
        If InStr(GloListenSQL, "KontenplanExport") > 0 Then Call Berechnen_Konten(True, 0)
        If TextVar <> "[PSetup]" Then
            Call Listenbeschreibungsfehler("[PSetup]", TextVar)
            Exit Sub
        End If
        'Randseiten einlesen und definieren
        TextVar = oRE.GetNext
        ' The paper size starts from a fixed 826 x 1169 and is then overridden by the stored
        ' values. Each key is found by InStr and its number read by Val just after "key=", so the
        ' offset is key length plus 1: "Top=100" reads from i + 4.
        With PrintDocument1.DefaultPageSettings
            .PaperSize = PaSize
            i = InStr(TextVar, "Landscape")
            If i > 0 Then .Landscape = Mid(TextVar, i + 10, 4) = "True"
            i = InStr(TextVar, "Width")
            If i > 0 Then .PaperSize.Width = Val(Mid(TextVar, i + 6))
            i = InStr(TextVar, "Height")
            If i > 0 Then .PaperSize.Height = Val(Mid(TextVar, i + 7))
            i = InStr(TextVar, "Bottom")
            If i > 0 Then .Margins.Bottom = Val(Mid(TextVar, i + 7))
            i = InStr(TextVar, "Top")
            If i > 0 Then .Margins.Top = Val(Mid(TextVar, i + 4))
            i = InStr(TextVar, "Left")
            If i > 0 Then .Margins.Left = Val(Mid(TextVar, i + 5))
            i = InStr(TextVar, "Right")
            If i > 0 Then .Margins.Right = Val(Mid(TextVar, i + 6))
            ListHeight = .Bounds.Height - .Margins.Top - .Margins.Bottom
            ListWidth = .Bounds.Width - .Margins.Left - .Margins.Right
        End With
        'Listenverwaltung einlesen
        i = InStr(TextVar, "Kopf")
        If i > 0 Then ListKopf = Val(Mid(TextVar, i + 5))
        i = InStr(TextVar, "RecH")
        If i > 0 Then ListRecH = Val(Mid(TextVar, i + 5))
        i = InStr(TextVar, "Fuss")
        If i > 0 Then ListFuss = Val(Mid(TextVar, i + 5))
        i = InStr(TextVar, "Spal")
        If i > 0 Then ListSpal = Val(Mid(TextVar, i + 5))
        i = InStr(TextVar, "Rahm")
        If i > 0 Then ListRahm = Val(Mid(TextVar, i + 5))
        i = InStr(TextVar, "Tren")
        If i > 0 Then ListTren = Val(Mid(TextVar, i + 5))
        ' Markers must be moved to the loaded band sizes first; SetListbereiche in list view reads
        ' the heights back from the markers and would otherwise restore the old ones.
        Call DrawBlattListe()
        SetListbereiche()
        updoSpalten.Text = ListSpal
        updoTrenner.Text = ListTren
        updoRahmen.Text = ListRahm
        'Listengestaltung einlesen
        TextVar = oRE.GetNext
        If TextVar <> "[Liste]" Then
            Call Listenbeschreibungsfehler("[Liste]", TextVar)
            Exit Sub
        End If
        ' Each line before the next header becomes one object in the list designer.
        Do
            TextVar = oRE.GetNext
            If Strings.Left(TextVar, 1) <> "[" Then picListe.Objekt = TextVar
        Loop Until Strings.Left(TextVar, 1) = "[" Or oRE.EOList
        If TextVar <> "[Blatt]" Then
            Call Listenbeschreibungsfehler("[Blatt]", TextVar)
            Exit Sub
        End If
        'Blattgestaltung einlesen
        Do
            TextVar = oRE.GetNext
            ' A value read once the extractor reports its end is not added.
            If Not oRE.EOList Then
                If Strings.Left(TextVar, 1) <> "[" Then picBlatt.Objekt = TextVar
            End If
        Loop Until Strings.Left(TextVar, 1) = "[" Or oRE.EOList
    End Sub

    Public Sub Listenbeschreibungsfehler(ByVal Soll As String, ByVal Ist As String)
        MessageBox.Show("Erwartet wurde:" & vbCrLf & vbCrLf & Soll & vbCrLf & vbCrLf & "aber gelesen wurde:" & vbCrLf & vbCrLf & Ist, "Fehler in der Listenbeschreibung", MessageBoxButtons.OK)
    End Sub

    ''' <summary>
    ''' Saves the current design under the typed name in the section format ListeToObjekte reads.
    ''' [PSetup] is one line of key=value pairs including band sizes, columns, frame and separator.
    ''' [Liste] objects are sorted by bottom edge and X, [Blatt] objects keep designer order. An
    ''' existing row is overwritten, otherwise a row is added and the list box refilled.
    ''' </summary>
    Private Sub btnListSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnListSpeichern.Click
        Dim Liste As String
        Dim TextVar As String
        Dim LName As String
        Dim LExist As Boolean
        Dim eFeldZahl As Short
        Dim j, k As Short
        Dim ZeilenFeld(0) As String
        Dim ObjektTeile() As String
        Dim ObjektFelder(,) As Integer = New Integer(1, 0) {}
        Dim ZeilenKey, tmpZeile As String
        LName = texStoredListen.Text
        If LName = "" Then Exit Sub ' Leere Beschreibung
        Liste = "[Daten]"
        Liste = Liste + vbCrLf + StripCrLf(GloListenSQL)

        'Randseiten notieren
        Liste = Liste + vbCrLf + "[PSetup]"
        With PrintDocument1.DefaultPageSettings
            Liste = Liste + vbCrLf + "Landscape=" & .Landscape
            Liste = Liste & ";Width=" & .PaperSize.Width & ";Height=" & .PaperSize.Height
            Liste = Liste & ";Top=" & .Margins.Top & ";Bottom=" & .Margins.Bottom
            Liste = Liste & ";Left=" & .Margins.Left & ";Right=" & .Margins.Right
        End With
        ' Listenverwaltung notieren
        Liste = Liste & ";Kopf=" & ListKopf & ";RecH=" & ListRecH & ";Fuss=" & ListFuss
        Liste = Liste & ";Spal=" & ListSpal & ";Rahm=" & ListRahm & ";Tren=" & ListTren

        ' Listengestaltung notieren
        Liste = Liste + vbCrLf + "[Liste]"
        picListe.Visible = True
        picListe.GetPicObjFirst = False

        Do
            TextVar = picListe.Objekt
            If TextVar <> "" Then
                ObjektTeile = Split(TextVar, ";")
                eFeldZahl += 1
                ReDim Preserve ZeilenFeld(eFeldZahl)
                ReDim Preserve ObjektFelder(1, eFeldZahl)
                ZeilenFeld(eFeldZahl) = TextVar
                ' The key is bottom edge * 10000 + X: Str adds a leading space that Val skips, so
                ' bottom 60 and X 15 give "0 60" & "0015", i.e. 600015.
                j = Val(Mid(ObjektTeile(2), 7)) + Val(Mid(ObjektTeile(4), 7))
                tmpZeile = Str(j)
                tmpZeile = StrDup(4 - Len(tmpZeile), "0") & tmpZeile
                ZeilenKey = Mid(ObjektTeile(1), 7)
                ZeilenKey = StrDup(4 - Len(ZeilenKey), "0") & ZeilenKey
                ObjektFelder(0, eFeldZahl) = Val(tmpZeile & ZeilenKey)
                ObjektFelder(1, eFeldZahl) = eFeldZahl
            End If
        Loop While TextVar <> ""

        ' Insertion sort on the keys that carries the original line numbers along; column 0 is the
        ' swap slot.
        For j = 2 To UBound(ZeilenFeld)
            For k = j To 2 Step -1
                If ObjektFelder(0, k) >= ObjektFelder(0, k - 1) Then Exit For
                ObjektFelder(1, 0) = ObjektFelder(1, k - 1)
                ObjektFelder(1, k - 1) = ObjektFelder(1, k)
                ObjektFelder(1, k) = ObjektFelder(1, 0)
                ObjektFelder(0, 0) = ObjektFelder(0, k - 1)
                ObjektFelder(0, k - 1) = ObjektFelder(0, k)
                ObjektFelder(0, k) = ObjektFelder(0, 0)
            Next k
        Next j
        For eFeldZahl = 1 To UBound(ZeilenFeld)
            Liste = Liste + vbCrLf + ZeilenFeld(ObjektFelder(1, eFeldZahl))
        Next eFeldZahl

        ' Blattgestaltung notieren
        Liste = Liste + vbCrLf + "[Blatt]"
        picBlatt.Visible = True
        Do
            TextVar = picBlatt.Objekt
            If TextVar <> "" Then
                Liste = Liste + vbCrLf + TextVar
            End If
        Loop Until TextVar = ""
        picBlatt.Visible = False

        Call DrawBlattListe()
        If adoRSetList.RecordCount < 1 Then ' überhaupt Listen ?
            LExist = False
        Else
            adoRSetList.MoveFirst()

            Do
                If "" & adoRSetList.Fields(0).Value = LName Then
                    adoRSetList.Fields(1).Value = Liste
                    adoRSetList.Update()
                    LExist = True
                End If
                If Not LExist Then adoRSetList.MoveNext()
            Loop Until adoRSetList.EOF = True Or LExist = True

        End If
        If Not LExist Then
            adoRSetList.AddNew()
            adoRSetList.Fields(0).Value = LName
            adoRSetList.Fields(1).Value = Liste
            adoRSetList.Update()
            'fülle alle listen neu
            Call ListeFill()
        End If
        MessageBox.Show("Gespeichert unter: " & LName, "Listenbeschreibung speichern", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Typed text starting with SELECT becomes the global query unless the box is read-only, which
    ''' is the case while the analysed form is shown. The source option is then chosen from where a
    ''' table name occurs: in "SELECT * FROM Mitglieder" the name starts at position 15, inside 6 to
    ''' 19.
    ''' </summary>
    Private Sub texSQL_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles texSQL.TextChanged
        If Not texSQL.ReadOnly And Strings.Left(texSQL.Text, 6) = "SELECT" Then
            GloListenSQL = texSQL.Text
        End If
        If GloServerSelected Then
            GloListenSQL = QueryReplaceRefdate(GloListenSQL)
        End If
        Dim i As Short
        checkQuery.Enabled = False
        i = InStr(GloListenSQL, "Mitglieder")
        If i > 5 And i < 20 Then
            radMitglieder.Checked = True
            MyQSelection.MyTable = "Mitglieder"
            checkQuery.Enabled = True
        End If
        i = InStr(GloListenSQL, "Kassenbuch")
        If i > 5 And i < 20 Then
            radKassenbuch.Checked = True
            MyQSelection.MyTable = "Kassenbuch"
            checkQuery.Enabled = True
        End If
        i = InStr(GloListenSQL, "Gruppen")
        If i > 5 And i < 20 Then
            radGruppen.Checked = True
            MyQSelection.MyTable = "Gruppen"
            checkQuery.Enabled = True
        End If
        i = InStr(GloListenSQL, "Notizen")
        If i > 5 And i < 20 Then
            radNotizen.Checked = True
            ' Notes are selected through the Mitglieder table in MyQSelection.
            MyQSelection.MyTable = "Mitglieder"
            checkQuery.Enabled = True
        End If
        i = InStr(GloListenSQL, "Haushaltsplan")
        If i > 5 And i < 20 Then radHPlan.Checked = True
        i = InStr(GloListenSQL, "Konten")
        If i > 5 And i < 20 Then radKonten.Checked = True
    End Sub

#End Region

#Region "Proc Blatt"

    Private Sub radListe_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radListe.CheckedChanged
        Call DrawBlattListe()
    End Sub

    Private Sub radBlatt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radBlatt.CheckedChanged
        Call DrawBlattListe()
    End Sub

    ''' <summary>
    ''' Switches between list and sheet design and moves the markers to that view's borders. The
    ''' vertical ruler, which holds the markers, is disabled in sheet view, so the bands can only be
    ''' dragged in list view.
    ''' </summary>
    Private Sub DrawBlattListe()
        If radListe.Checked Then
            radListe.BackColor = Drawing.Color.Yellow
            radBlatt.BackColor = Drawing.SystemColors.Control
            ' Listengestaltung, Listenverwaltung -> Listenkopf, RecH, Fuss
            ListParaToRand()
            Lineal_V.Enabled = True
            picBlatt.Visible = False
            picListe.Visible = True
            VScroll1.Value = 0
            Call SetScroll()
        End If

        If radBlatt.Checked Then
            radBlatt.BackColor = Drawing.Color.Yellow
            radListe.BackColor = Drawing.SystemColors.Control
            BlattParaToRand()
            Lineal_V.Enabled = False
            picBlatt.Visible = True
            picListe.Visible = False
            VScroll1.Value = 0
            Call SetScroll()
        End If
    End Sub

    Private Sub updoSpalten_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles updoSpalten.ValueChanged
        ' A new column count changes the list designer's width to ListWidth / ListSpal.
        ListSpal = updoSpalten.Value
        SetListbereiche()
    End Sub

    Private Sub updoRahmen_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles updoRahmen.ValueChanged
        ' Frame and separator widths are only used when a page is printed.
        ListRahm = updoRahmen.Value
    End Sub

    Private Sub updoTrenner_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles updoTrenner.ValueChanged
        ListTren = updoTrenner.Value
    End Sub

#End Region

#Region "Misc"

    Private Sub checkQuery_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkQuery.CheckedChanged
        ShowQuery()
    End Sub

    ''' <summary>
    ''' Shows the raw, editable query by default. Sources chosen through MyQSelection get a
    ''' read-only analysed version unless checkQuery is ticked. The analysis text is set after
    ''' ReadOnly, so texSQL_TextChanged does not copy it into GloListenSQL.
    ''' </summary>
    Private Sub ShowQuery()
        texSQL.Text = GloListenSQL
        labSQL.Text = "Abfrage in SQL-Darstellung (kann bearbeitet werden):"
        texSQL.ReadOnly = False
        checkQuery.Text = "SQL analysieren"
        If (radMitglieder.Checked Or radGruppen.Checked Or radKassenbuch.Checked Or radNotizen.Checked) And Not checkQuery.Checked Then
            texSQL.ReadOnly = True
            checkQuery.Text = "SQL anzeigen"
            If radKassenbuch.Checked Then texSQL.Text = GetQueryKB_Analyse(GloListenSQL)
            If radMitglieder.Checked Or radGruppen.Checked Then
                texSQL.Text = GetQueryMG_Analyse(GloListenSQL, True)
            End If
            If radNotizen.Checked Then texSQL.Text = GetQueryNZ_Analyse(GloListenSQL, True)
            labSQL.Text = "Abfrage analysiert:"
        End If
    End Sub

#End Region

End Class
