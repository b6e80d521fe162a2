' Holds the application-wide state and helpers for a member and cash-book database program:
' file-dialog filters, references to the open forms, global settings and connections, the
' key-field index constants with their names, and a description of the database tables, relations
' and field types. Main fills the key-field name table and both reference dates before it shows
' the start form, so code run from that form can rely on them. The other routines check for a
' newer published version, show or hide menu groups from the letters in GloDatenbankart, wrap the
' input dialog, and split file names. PathNameShort and PathNameLong use the directory of
' GloDBLocalOrServer to store paths relative to the database and to expand them again.
Option Strict Off
Option Explicit On

Imports MySql.Data.MySqlClient

Imports System.IO
Imports System.Text

Imports ADODB
Imports System.Math


Partial Module Module1

    ''' <summary>
    ''' Filter strings in file-dialog format: description and pattern alternate, separated by "|",
    ''' and one entry joins several patterns with ";".
    ''' </summary>
    Friend Const FILTER_ACCESS As String = "Access 2007(*.accdb)|*.accdb|Access (*.mdb)|*.mdb"
    Friend Const FILTER_EXCEL As String = "Excel und Excel 2007 (*.xls; *.xlsx)|*.xls;*.xlsx"

    ''' <summary>
    ''' The first entry joins every image pattern, so the dialog's default choice lists all
    ''' supported pictures at once.
    ''' </summary>
    Friend Const SHOWOPEN_PICFILTER = "Alle Bildformate|*.bmp;*.dib;*.gif;*.jpg;*.ico;*.cur;*.wmf;*.emf" +
                                      "|Bitmaps (*.bmp;*.dib)|*.bmp;*.dib" +
                                      "|GIF Bilder (*.gif)|*.gif" +
                                      "|JPEG Bilder (*.jpg)|*.jpg" +
                                      "|Metafiles (*.wmf;*.emf)|*.wmf;*.emf" +
                                      "|Icons (*.ico;*.cur)|*.ico;*.cur" +
                                      "|Alle Dateien (*.*)|*.*"

    ''' <summary>
    ''' Declared without bounds, so it stays Nothing until a ReDim sizes it.
    ''' </summary>
    Friend StoredQueries(,) As Object

    ''' <summary>
    ''' Module-wide form references let any form reach another; each is Nothing until assigned, and
    ''' Main assigns myfrmMain_Start.
    ''' </summary>
    Friend myfrmMain_Start As Programm_Start 'Hauptfenster (Main)
    Friend myfrmImportText As frmDatei_TextImport 'Dateiimport aus Textdatei
    Friend myfrmDB_DataGrid As frmDB_DataGrid 'Eigenes Datenbankfenster schnell
    Friend myfrmDB_Query As frmMG_Query 'Datenbank Mitgliedgruppe Suche
    Friend myfrmDB_Maske As frmMG_Maske 'Datenbank Mitgliederdaten Bearbeitungsmaske
    ''' <summary>
    ''' Same form class as myfrmDB_Maske but a separate reference, so two instances can be open side
    ''' by side.
    ''' </summary>
    Friend myfrmBZ_Maske As frmMG_Maske 'Datenbank Buchungsdaten Bearbeitungsmaske
    Friend myfrmKB_Maske As frmKB_Maske 'Kassenbuch ChartOfAccount
    Friend myfrmKB_DataGrid As frmKB_DataGrid 'Kassenbuch ChartOfAccount
    Friend myfrmKB_Query As frmKB_Query 'Kassenbuch Abfrage
    Friend myfrmGrafik As frm_Grafik 'CyviVanScreen für Statistiken
    Friend myInputbox As frm_Inputbox 'Eingabefenster
    Friend myfrmMessage As frm_StartFirst 'Meldungsfenster
    Friend myfrmHelp As frmHelp_Autor 'Hilfefenster Autor
    Friend myfrmDruck As frmDruck 'Druckfenster
    Friend myfrmProgress As frm_Progress 'Fortschrittsfenster

    ''' <summary>
    ''' A string of letters read by SetDatenbankart: each of M, K, Z, H and G present switches on
    ''' its feature area, so "MK" shows both the member and the cash-book menus.
    ''' </summary>
    Friend GloDatenbankart As String
    Friend GloWingolf As Boolean
    Friend GloELSA As Boolean
    Friend GloDravidor As Boolean
    Friend GloListenSQL, GloBZQuery As String
    Friend GloFontRegular, GloFontBold As Font

    Friend GloDBFileRO, GloServerSelected As Boolean
    ''' <summary>
    ''' Bit set tested against enumFunctionReduc with And; a value of 6 has FieldOrder (4) set,
    ''' because 6 And 4 = 4.
    ''' </summary>
    Friend GloFunctionReduc As Short
    ''' <summary>
    ''' Bits of GloFunctionReduc (Allgemein > Einstellungen). FieldOrder (4) locks the member mask's
    ''' layout: fields are neither moved, resized nor recoloured.
    ''' </summary>
    Friend Enum enumFunctionReduc As Short
        FieldOrder = 4
    End Enum
    Friend GloAbrechnungsdatum As String
    Friend GloKBAbschnitt As Integer

    Friend GloDoTests As Boolean = False
    ''' <summary>
    ''' Set once in Main from Today, so they keep the start-up date if the program runs past
    ''' midnight.
    ''' </summary>
    Friend GloRefDateAccess, GloRefDateMySql As String   'Jahreszahl vorangestellt
    Friend GloCSVChar As String

    Friend GloLastPrintPosY As Integer
    Friend GloInfo As String        'Rückmeldungen bei Aufrufen
    Friend GloAccessPwd, GloMySQLPwd As String
    Friend GloSicherKopien As Short
    Friend GloAutoCmpl As Boolean
    Friend GloScrBack, GloScrFore As Color
    Friend GloScrVoll As Boolean
    Friend GloTestFileWriter As StreamWriter
    Friend GloTestFile As Boolean
    Friend GloTraceFunction As Boolean
    Friend GloTraceContent As String

    Friend GloPlanSpeicher() As GloPlanSpeicherZeile
    Friend GloKontoSpeicher() As GloKontoSpeicherZeile

    Friend GloScrBMP As String = ""

    ''' <summary>
    ''' Starting as 1×1 arrays (bounds 0,0) lets UBound and indexing work before the first fill
    ''' instead of failing on Nothing.
    ''' </summary>
    Friend GloSollIstFields(,) As String = New String(0, 0) {}
    Friend GloSollIstFieldsGruppe(,) As String = New String(0, 0) {}
    ''' <summary>
    ''' All three connection objects are created when the module initialises but not opened: two ADO
    ''' connections and one native MySQL connection.
    ''' </summary>
    Friend GloADOConn As New ADODB.Connection
    Friend GloADOConnMySQL As New ADODB.Connection
    Friend GloMySQLConn As New MySqlConnection
    ''' <summary>
    ''' The directory part of this value, found by PathName, is the text that PathNameShort and
    ''' PathNameLong swap for "{DB-Pfad}".
    ''' </summary>
    Friend GloDBLocalOrServer As String = ""

    Friend GloWindowsFree As Boolean = False
    Friend GloKBQuery As String = ""
    Friend GloKBFvQuery As String = ""
    Friend GloKBQueryOpen As String = ""
    Friend GloMiQuery As String = ""
    Friend GloGuQuery As String = ""
    Friend GloMiFvQuery As String = ""
    Friend GloGuFvQuery As String = ""
    ''' <summary>
    ''' One debit line: Betrag is the full amount and BetragPA the share that falls on the position
    ''' BTG booked to account KTO.
    ''' </summary>
    Structure GloEinzugsdatum
        Dim MNr As String                   'Mitgliedsnummer
        Dim GNr As String                   'Gruppennummer
        Dim Betrag As Decimal               'Betrag gesamt
        Dim BetragPA As Decimal             'Betrag Positionsanteil
        Dim KTO As String                   'Konto (Kontierung)
        Dim BTG As String                   'Positionsnummer
    End Structure
    Friend GloKENNZFile As String = ""
    Friend GloServerRegistered As Boolean = False
    Friend GloEncoding As System.Text.Encoding = System.Text.Encoding.Default

    Friend GloManipuliert As Boolean = False

    ''' <summary>
    ''' Indexed 0 to 26 by the KF_ constants, which gives 27 entries per array.
    ''' </summary>
    Friend GloKeyF(KEYFIELD_UBOUND) As Short
    Friend GloKeyFBz(KEYFIELD_UBOUND) As Short

    Friend KEYBTG As String = "BTG"
    Friend KEYKTO As String = "KTO"

    ''' <summary>
    ''' Must equal the highest KF_ value; GloKeyF and GloKeyFBz are sized by it, so adding a key field
    ''' means raising it.
    ''' </summary>
    Friend Const KEYFIELD_UBOUND As Short = 26
    ''' <summary>
    ''' The KF_ values run without gaps from 0 to 26 and index KEYFIELDNAMES, GloKeyF and GloKeyFBz
    ''' alike.
    ''' </summary>
    Friend Const KF_ANR As Short = 0
    Friend Const KF_NAC As Short = 1
    Friend Const KF_VOR As Short = 2
    Friend Const KF_STR As Short = 3
    Friend Const KF_PLZ As Short = 4
    Friend Const KF_ORT As Short = 5
    Friend Const KF_GEB As Short = 6
    Friend Const KF_ZAH As Short = 7
    Friend Const KF_KON As Short = 8
    Friend Const KF_BLZ As Short = 9
    Friend Const KF_BAN As Short = 10
    Friend Const KF_VER As Short = 11
    Friend Const KF_ZUS As Short = 12
    Friend Const KF_TIT As Short = 13
    Friend Const KF_INH As Short = 14
    Friend Const KF_LCD As Short = 15
    Friend Const KF_ZHL As Short = 16
    Friend Const KF_STD As Short = 17
    Friend Const KF_BIL As Short = 18
    Friend Const KF_IBA As Short = 19
    Friend Const KF_BIC As Short = 20
    Friend Const KF_EIN As Short = 21
    Friend Const KF_AUS As Short = 22
    Friend Const KF_KEN As Short = 23
    Friend Const KF_DOS As Short = 24
    Friend Const KF_GNU As Short = 25
    Friend Const KF_GNA As Short = 26
    Friend Structure KeyFieldsDef
        Dim NomF As String
        Dim NomDB As String
        Dim Type As String
        Dim Wingd As Boolean        'true false
    End Structure
    ''' <summary>
    ''' Nothing until Main runs ReDim and fills one name for each KF_ index.
    ''' </summary>
    Friend KEYFIELDNAMES() As String

    Friend myHelpProvider As HelpProvider

    ''' <summary>
    ''' Computed when the module's fields are initialised, before the body of Main runs, so Decrypt
    ''' must already work at that point.
    ''' </summary>
    Friend GloAppName As String = Decrypt("Ip1WvUu3xFylYchk1fnhz0UFMYdIn7MQ")

    ''' <summary>
    ''' Table names as they appear in the database, umlauts included.
    ''' </summary>
    Private DBStructure_Tables() As String = {"Mitglieder", "MitgliedParameter", "Optionen", "Abschnitt", "Konto", "Position", "Kassenbuch",
                                              "Haushaltsplan", "Kontenplan", "Buchparameter", "Funktionen", "Logbuch", "AutoComplete",
                                              "Einzugsparameter", "Einzugsdaten", "Combotexte", "Listen", "EMails", "EMailsLog",
                                              "AnlKassenbuch", "AnlMitglieder", "Importparameter", "HaushaltsplanExport", "KontenplanExport",
                                              "Zuwendungen", "Zählertypen", "Zähler", "Zählerstände", "Zählerabrechnung", "Notizen",
                                              "Verknüpfungen", "Serienbriefe", "Gruppen", "GruppeParameter", "GruppeLogbuch",
                                              "GruppeNotizen", "GruppeCombotexte"}

    ''' <summary>
    ''' Each row names the parent table, the child table, the child's key column, the parent's key
    ''' column and a Boolean stored as text ("True"/"False"); for example AnlKassenbuch.RelaID
    ''' points at Kassenbuch.ID.
    ''' </summary>
    Private DBStructure_Relations(,) As String = {{"Abschnitt", "Kontenplan", "Abschnitt", "ID", CStr(True)},
                                                  {"Abschnitt", "Haushaltsplan", "Abschnitt", "ID", CStr(True)},
                                                  {"Position", "Haushaltsplan", "Position", "ID", CStr(True)},
                                                  {"Konto", "Kontenplan", "Konto", "ID", CStr(True)},
                                                  {"Abschnitt", "Kassenbuch", "Abschnitt", "ID", CStr(True)},
                                                  {"Position", "Kassenbuch", "Position", "ID", CStr(True)},
                                                  {"Konto", "Kassenbuch", "Konto", "ID", CStr(True)},
                                                  {"Mitglieder", "Kassenbuch", "MNr", "MNr", CStr(False)},
                                                  {"Gruppen", "Kassenbuch", "GNr", "GNr", CStr(False)},
                                                  {"Mitglieder", "Einzugsdaten", "MNr", "MNr", CStr(False)},
                                                  {"Einzugsparameter", "Einzugsdaten", "Einzug", "ID", CStr(True)},
                                                  {"Kassenbuch", "AnlKassenbuch", "RelaID", "ID", CStr(True)},
                                                  {"Mitglieder", "AnlMitglieder", "RelaID", "MNr", CStr(True)},
                                                  {"Mitglieder", "Notizen", "MNr", "MNr", CStr(True)},
                                                  {"Mitglieder", "Zähler", "MNr", "MNr", CStr(True)},
                                                  {"Zähler", "Zählerstände", "ZID", "ID", CStr(True)},
                                                  {"Zählertypen", "Zähler", "Zählertyp", "ID", CStr(True)}}

    ''' <summary>
    ''' Columns: type name, German label, two numeric codes as text, MySQL type and a width. The
    ''' third column matches ADO DataTypeEnum values. Date and DBTimeStamp each have two rows, and
    ''' code 7 appears in both a Date row and a DBTimeStamp row, so a lookup by code 7 reaches the
    ''' Date row first.
    ''' </summary>
    Private DBStructure_FieldTypes(,) As String = {{"Integer", "Ganzzahl 32 Bit", CStr(3), CStr(3), "INT", CStr(11)},
                                                   {"UnsignedTinyInt", "Ganzzahl 08 Bit pos.", CStr(17), CStr(1), "TINYINT", CStr(5)},
                                                   {"TinyInt", "Ganzzahl 08 Bit", CStr(16), CStr(1), "TINYINT", CStr(5)},
                                                   {"SmallInt", "Ganzzahl 16 Bit", CStr(2), CStr(2), "SMALLINT", CStr(6)},
                                                   {"Single", "Kommazahl 32 Bit", CStr(4), CStr(4), "FLOAT", CStr(11)},
                                                   {"Double", "Kommazahl 64 Bit", CStr(5), CStr(5), "Double", CStr(15)},
                                                   {"Currency", "Währung", CStr(6), CStr(0), "Decimal(8,2)", CStr(12)},
                                                   {"Decimal", "Dezimalzahl", CStr(131), CStr(0), "Decimal(8,2)", CStr(12)},
                                                   {"Date", "Datum/Uhrzeit", CStr(7), CStr(10), "Date", CStr(10)},
                                                   {"Date", "Datum/Uhrzeit", CStr(133), CStr(10), "Date", CStr(10)},
                                                   {"DBTimeStamp", "Zeitstempel", CStr(7), CStr(12), "DATETIME", CStr(18)},
                                                   {"DBTimeStamp", "Zeitstempel", CStr(135), CStr(7), "DATETIME", CStr(18)},
                                                   {"VarWChar", "Text", CStr(202), CStr(15), "VARCHAR", CStr(128)},
                                                   {"VarChar", "Text", CStr(200), CStr(253), "VARCHAR", CStr(128)},
                                                   {"LongVarWChar", "Memo", CStr(203), CStr(751), "LONGTEXT", CStr(400)},
                                                   {"LongVarChar", "Memo", CStr(201), CStr(751), "LONGTEXT", CStr(400)},
                                                   {"Boolean", "Ja/Nein", CStr(11), CStr(1), "TINYINT", CStr(4)}}

    ' shellex (ShellExecuteA of Shell32.dll) and SetDefaultPrinter (winspool.drv), Windows calls,
    ' come from their stand-ins, stubs/Shell32.vb and stubs/Winspool.vb.

    <STAThread()>
    Public Sub Main()
        Dim myfrmStartFirst As frm_StartFirst

        Application.EnableVisualStyles()

        ' GetSetting returns the default "" when nothing is stored, so the first-start dialog
        ' appears on a first run and whenever the stored version differs from the running one.
        If GetSetting(Application.ProductName, "Parameter", "Version", "") <> Application.ProductVersion Then
            myfrmStartFirst = New frm_StartFirst
            myfrmStartFirst.ShowDialog()
        End If


        ' ReDim to KEYFIELD_UBOUND gives indexes 0 to 26; every KF_ index is assigned below.
        ReDim KEYFIELDNAMES(KEYFIELD_UBOUND)
        KEYFIELDNAMES(KF_ANR) = "Anrede"
        KEYFIELDNAMES(KF_NAC) = "Nachname"
        KEYFIELDNAMES(KF_VOR) = "Vorname"
        KEYFIELDNAMES(KF_STR) = "Straße"
        KEYFIELDNAMES(KF_PLZ) = "Postleitzahl"
        KEYFIELDNAMES(KF_ORT) = "Ort"
        KEYFIELDNAMES(KF_GEB) = "Geburtstag"            'Geburtstag
        KEYFIELDNAMES(KF_ZAH) = "Zahlungsart"           'Zahlungsart Konto/BLZ / Lastschrift/Überweisung
        KEYFIELDNAMES(KF_KON) = "Kontonummer"           'Kontonummer
        KEYFIELDNAMES(KF_BLZ) = "Bankleitzahl"           '(BLZ)
        KEYFIELDNAMES(KF_BAN) = "Bankname"            'Bankname
        KEYFIELDNAMES(KF_VER) = "Verwendungszweck"
        KEYFIELDNAMES(KF_ZUS) = "Zusatzadresse"            'Zusatzadresse
        KEYFIELDNAMES(KF_TIT) = "Titel"                   'Titel
        KEYFIELDNAMES(KF_INH) = "Kontoinhaber"              'Kontoinhaber
        KEYFIELDNAMES(KF_LCD) = "LCode"                   'Lastschriftcode
        KEYFIELDNAMES(KF_ZHL) = "MNr_Zahler"                 'MNr. des Zahlers, dessen Parameter angewendet werden
        KEYFIELDNAMES(KF_STD) = "Datenstand"             'Datum zuletzt geändert
        KEYFIELDNAMES(KF_BIL) = "Bilddatei"               'Bilddatei
        KEYFIELDNAMES(KF_IBA) = "IBAN"                    'IBAN
        KEYFIELDNAMES(KF_BIC) = "BIC"                    'BIC
        KEYFIELDNAMES(KF_EIN) = "Eintritt"               'Eintrittsdatum
        KEYFIELDNAMES(KF_AUS) = "Austritt"               'Austrittsdatum
        KEYFIELDNAMES(KF_KEN) = "Kennung"                'Lastschrift-Kennung
        KEYFIELDNAMES(KF_DOS) = "DtOfSgntr"
        KEYFIELDNAMES(KF_GNU) = "GNr"
        KEYFIELDNAMES(KF_GNA) = "Gruppe"

        ' Computed before the start form opens, so every form can use both reference dates.
        GloRefDateAccess = DBDateToDBaseNorm(Today, False)
        GloRefDateMySql = DBDateToDBaseNorm(Today, True)
        myfrmMain_Start = New Programm_Start
        ' Any error raised while the main form runs is passed over, and Main simply returns.
        On Error Resume Next
        ' ShowDialog blocks until the start form closes; Main then ends, and so does the
        ' application.
        myfrmMain_Start.ShowDialog()
    End Sub

    ''' <summary>
    ''' Returns True when the user answers Yes to ending the program to install the newer version;
    ''' in every other case, including a failed download, it returns False.
    ''' </summary>
    Friend Function CheckForUpdates(Optional ShowMessage As Boolean = True) As Boolean
        Dim ent As Boolean = False

        Dim Version As String
        Dim VersionsFileString As String
        Dim VersionsFileReader As StreamReader
        Dim VersionsInfo As String
        Dim Composite As String
        Dim NetzOK As Boolean

        VersionsFileString = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "/CyviVan/" + "Version.txt"

        ' Base address of the update site: "body.php" is appended for the download, and the
        ' address itself is passed to SendLink.
        Version = "http://updates.example/"

        Dim strCaption As String = "Prüfen auf Update"

        Try
            ' Any download failure, including no network or a timeout after 1000 ms, ends in the
            ' warning below instead of an exception. The file in Documents\CyviVan is overwritten
            ' on every check.
            My.Computer.Network.DownloadFile(Version + "body.php", VersionsFileString, "", "", False, 1000, True)
            NetzOK = True
        Catch ex As Exception
            NetzOK = False
        End Try

        If NetzOK Then
            VersionsFileReader = New StreamReader(VersionsFileString, Encoding.UTF8)
            ' The version text must stand right after a five-character prefix in the first line;
            ' it ends at the first character that is neither a digit nor a dot.
            VersionsInfo = Mid(VersionsFileReader.ReadLine, 6)
            ' A first line of "xxxxx2.4.1 beta" gives "2.4.1 beta" after Mid; the loop stops at
            ' the space with n = 5, and Left keeps "2.4.1".
            Dim n As Integer = 0
            Do While n < Len(VersionsInfo) AndAlso (Char.IsDigit(VersionsInfo(n)) OrElse VersionsInfo(n) = "."c)
                n += 1
            Loop
            VersionsInfo = Left(VersionsInfo, n)
            VersionsFileReader.Close()
            Composite = "Die neue Version ist:  " + VersionsInfo + vbCrLf +
                        "Installiert ist Version:  " + Application.ProductVersion
            ' Compared part by part and numerically in VersionIsNewer, not as plain text.
            If VersionIsNewer(VersionsInfo, Application.ProductVersion) Then
                Composite += vbCrLf + vbCrLf + "CyviVan für die Installation der neuen Version beenden?"
                If MessageBox.Show(Composite, strCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    SendLink(Version) 'Homepage aufrufen zum Download
                    ' True tells the caller that the user chose to end the program.
                    ent = True
                End If
            Else
                ' With ShowMessage False, an up-to-date result is silent, but the warning for an
                ' unreadable site is still shown.
                If ShowMessage Then
                    Composite += vbCrLf + vbCrLf + "CyviVan ist aktuell."
                    If MessageBox.Show(Composite, strCaption, MessageBoxButtons.OK, MessageBoxIcon.Information) = DialogResult.Yes Then
                        Process.Start(Version) 'Homepage aufrufen 
                        ent = True
                    End If
                End If
            End If
        Else
            Composite = "Die Homepage von CyviVan:" + vbCrLf + vbCrLf + Version + vbCrLf + vbCrLf + "kann nicht gelesen werden." + vbCrLf +
                        vbCrLf + "Eine Prüfung ist nicht möglich."
            MessageBox.Show(Composite, strCaption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        Return ent
    End Function

    ''' <summary>
    ''' Splits both strings at dots and compares the parts with Val, treating a missing part as 0.
    ''' "2.10" against "2.9" is newer because 10 &gt; 9, and "2.0" against "2" is equal, so the
    ''' result is False. A non-numeric part counts as 0.
    ''' </summary>
    Private Function VersionIsNewer(Published As String, Installed As String) As Boolean
        Dim p() As String = Split(Published, ".")
        Dim q() As String = Split(Installed, ".")
        For i As Integer = 0 To Max(UBound(p), UBound(q))
            Dim a As Double = If(i <= UBound(p), Val(p(i)), 0)
            Dim b As Double = If(i <= UBound(q), Val(q(i)), 0)
            If a <> b Then Return a > b
        Next
        Return False
    End Function


    ''' <summary>
    ''' First makes every menu and tool item visible, then hides whole groups, so loading a database
    ''' of another kind undoes the hiding done for the previous one.
    ''' </summary>
    Friend Sub SetDatenbankart()
        Dim itm As ToolStripMenuItem
        Dim tsi As ToolStripItem
        Dim MitgliederKz As Boolean         '[M]itglieder oder [B]uchhalter
        Dim KassenbuchKz As Boolean         '[K]assenbuch oder [B]uchhalter
        Dim ZählerKz As Boolean             '[Z]ähler spezielle Zählerverwaltung
        Dim HaushaltsKz As Boolean             '[H]aushalt spezielle Haushaltsverwaltung
        Dim GruppenKz As Boolean             '[G]ruppen spezielle Gruppenverwaltung

        MitgliederKz = InStr(GloDatenbankart, "M") > 0 'Mitgliederverwaltung
        KassenbuchKz = InStr(GloDatenbankart, "K") > 0 'Kassenbuch
        ZählerKz = InStr(GloDatenbankart, "Z") > 0    'Zählerverwaltung
        HaushaltsKz = InStr(GloDatenbankart, "H") > 0    'Haushaltsverwaltung
        GruppenKz = InStr(GloDatenbankart, "G") > 0    'Gruppenverwaltung

        With myfrmMain_Start
            For Each itm In .Menue.Items
                itm.Visible = True
            Next
            For Each tsi In .DateiMenu.DropDownItems
                tsi.Visible = True
            Next
            For Each tsi In .Tools.Items
                tsi.Visible = True
            Next

            ' Cash-book items are hidden only when neither K nor H is present; "H" alone keeps
            ' them visible.
            If KassenbuchKz = False And HaushaltsKz = False Then
                .DruckKMenu.Visible = False
                .KassenbuchMenu.Visible = False
                .ToolKBInfo.Visible = False
                .ToolKBKonten.Visible = False
                .ToolKBMaske.Visible = False
                .ToolKBPositionen.Visible = False
                .ToolKBQuery.Visible = False
                .ToolKBLabel.Visible = False
                .ToolKBSep1.Visible = False
                .ToolKBSep2.Visible = False
                .ToolKBSep3.Visible = False
                .ToolKBSep4.Visible = False
                .ToolKBSep5.Visible = False
                .ToolKBTabelle.Visible = False
                .ToolKBücher.Visible = False
                .ToolKBMonate.Visible = False

                ' The FE tools are hidden here and again in the member block, so they remain
                ' visible only when (K or H) and (M or Z) are both present.
                .ToolFELabel.Visible = False
                .ToolFEUnter.Visible = False
                .ToolFENeben.Visible = False
                .ToolFEFree.Visible = False
            End If


            ' For GloDatenbankart "K", this block hides import, members, statistics and mail,
            ' while the cash-book items stay visible.
            If MitgliederKz = False And ZählerKz = False Then
                .ImportMenu.Visible = False
                .MitgliederMenu.Visible = False
                .StatistikMenu.Visible = False
                .MailSendenMenu.Visible = False

                .ToolDAEMail.Visible = False
                .ToolMGLabel.Visible = False
                .ToolMGTabelle.Visible = False
                .ToolMGMaske.Visible = False
                .ToolMGNamSuch.Visible = False
                .ToolMGQuery.Visible = False
                .ToolMGLogbuch.Visible = False
                .ToolSTLabel.Visible = False
                .ToolSTSep1.Visible = False
                .ToolSTSep2.Visible = False
                .ToolSTInfo.Visible = False
                .ToolSTInfo2.Visible = False
                .ToolSTInfo3.Visible = False
                .ToolSDDatenfelder.Visible = False
                .ToolSDFeldberechnung.Visible = False

                .ToolFELabel.Visible = False
                .ToolFEUnter.Visible = False
                .ToolFENeben.Visible = False
                .ToolFEFree.Visible = False
            End If

            ' Set directly from their flags rather than inside the two blocks; the
            ' special-functions menu is hidden in every case.
            .ZählerMenu.Visible = ZählerKz          'Zählerverwaltung
            .GruppenMenu.Visible = GruppenKz          'Gruppenverwaltung
            .SonderfunktionenMenu.Visible = False 'ist alles im Datenhaushalter
        End With

    End Sub

    ''' <summary>
    ''' Top "Start" gives the keyword "html\Start.htm", a page inside the help file of
    ''' myHelpProvider, which must already be created.
    ''' </summary>
    Friend Sub SetHelpTopic(Ctrl As Control, Top As String)
        myHelpProvider.SetHelpNavigator(Ctrl, HelpNavigator.Topic)
        myHelpProvider.SetHelpKeyword(Ctrl, "html\" & Top & ".htm")
    End Sub

    ''' <summary>
    ''' Returns "" both when the dialog is cancelled and when the user confirms an empty entry, so
    ''' callers cannot tell the two apart.
    ''' </summary>
    Friend Function GetInput(Mode As String, Kopf As String, Question As String, Text As String) As String
        GetInput = ""

        myInputbox = New frm_Inputbox
        myInputbox.MyMode = Mode              'Sets the value of a private variable
        myInputbox.MyKopf = Kopf              'Sets the value of a private variable

        ' Question and default text are passed only when Mode is empty; other modes get only the
        ' mode and the heading.
        If Mode = "" Then
            myInputbox.MyQuestion = Question              'Sets the value of a private variable
            myInputbox.MyText = Text              'Sets the value of a private variable
        End If
        myInputbox.ShowDialog()
        ' displays the dialog .
        If myInputbox.DialogResult = DialogResult.OK Then
            GetInput = myInputbox.MyText
        End If
        ' MyText is read before Dispose; the global myInputbox is replaced on every call.
        myInputbox.Dispose()
    End Function

    ''' <summary>
    ''' Matches forms by Name, not by instance, so any visible open form with the same Name counts;
    ''' Nothing gives False.
    ''' </summary>
    Friend Function FormIsVisible(myForm As System.Windows.Forms.Form) As Boolean
        Dim myStdForm As System.Windows.Forms.Form
        FormIsVisible = False
        If Not myForm Is Nothing Then
            For Each myStdForm In System.Windows.Forms.Application.OpenForms
                If myStdForm.Name = myForm.Name Then
                    If myStdForm.Visible = True Then
                        FormIsVisible = True
                    End If
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Scans from the right and keeps the separator. "C:\Daten\verein.mdb" gives "C:\Daten\",
    ''' "/home/u/x.mdb" gives "/home/u/", and "verein.mdb" or "server/db" give "".
    ''' </summary>
    Friend Function PathName(FName As String) As String
        Dim i As Short

        i = Len(FName)
        Do While i > 0
            ' A rooted "/" path (the file dialogs' under Mono) splits at "/" too; a server descriptor does not.
            If Mid(FName, i, 1) = "\" Or Mid(FName, i, 1) = ":" Or (Mid(FName, i, 1) = "/" And Left(FName, 1) = "/") Then Exit Do
            i = i - 1
        Loop
        PathName = Left(FName, i)
    End Function


    ''' <summary>
    ''' Takes everything after the directory part: "C:\Daten\verein.mdb" gives "verein.mdb".
    ''' </summary>
    Friend Function FileNameOnly(FileName As String) As String
        FileNameOnly = Mid(FileName, Len(PathName(FileName)) + 1)
    End Function


    ''' <summary>
    ''' Finds the last dot left of the final character and returns the lower-cased rest:
    ''' "verein.MDB" gives "mdb". Names of five characters or fewer, such as "a.mdb", give "".
    ''' </summary>
    Friend Function FileExtOnly(FileName As String) As String
        Dim i As Short
        Dim ext As String

        i = Len(FileName)
        ext = ""
        If i > 5 Then 'Mindestlänge für dbase-Namen soll 5 sein
            Do
                i = i - 1 'test start Blick von rechts
                If Mid(FileName, i, 1) = "." Then
                    ext = Mid(FileName, i + 1)
                End If
            Loop Until ext <> "" Or i = 1
        End If
        FileExtOnly = LCase(ext)
    End Function


    ''' <summary>
    ''' With GloDBLocalOrServer "C:\Daten\verein.mdb", "C:\Daten\Bilder\a.jpg" becomes
    ''' "{DB-Pfad}Bilder\a.jpg"; PathNameLong turns it back.
    ''' </summary>
    Friend Function PathNameShort(PName As String) As String
        PathNameShort = Replace(PName, PathName(GloDBLocalOrServer), "{DB-Pfad}")
    End Function

    Friend Function PathNameLong(PName As String) As String

        PathNameLong = ""
        ' An empty path stays empty rather than becoming the bare database directory.
        If PName <> "" Then
            PathNameLong = Replace(PName, "{DB-Pfad}", PathName(GloDBLocalOrServer))
        End If
    End Function

    ''' <summary>
    ''' Returns the 14 characters after the first "#" only if "#" is not the first character and the
    ''' text after the next dot is exactly "mdb" or "accdb" (case-sensitive); otherwise it returns
    ''' "".
    ''' </summary>
    Friend Function SicherungGetDatePart(Dateiname As String) As String

        SicherungGetDatePart = ""
        Dim NachX As Short

        NachX = InStr(Dateiname, "#") + 1
        If NachX > 2 Then                     'Dateityp prüfen
            Dim j As Short
            j = InStr(NachX, Dateiname, ".")
            If j > 0 Then
                Dim ext = Mid(Dateiname, j + 1)
                If ext = "mdb" Or ext = "accdb" Then
                    SicherungGetDatePart = Mid(Dateiname, NachX, 14)  'ergibt 991231-1232
                End If
            End If
        End If

    End Function


    ' Rückgabe eines formatierten Datums mit Uhrzeit

    Friend Function ShortDateTime(DTime As DateTime) As String
        ' Short date and short time in the current culture, joined by one space.
        ShortDateTime = Format(DTime, "d") + " " + Format(DTime, "t")
    End Function

    ''' <summary>
    ''' Reads a 14-character backup part by position: year 1–4, month 6–7, day 8–9, hour 11–12,
    ''' minute 13–14, with positions 5 and 10 skipped. A non-numeric field becomes 0 through Val,
    ''' and a month or day of 0 makes the DateTime constructor throw.
    ''' </summary>
    Friend Function FilepartToDate(Filepart As String) As DateTime
        Dim MyYear, MyMonth, MyDay, MyHour, MyMinute As Long
        'Sicherungsdatei
        MyYear = Val(Mid(Filepart, 1, 4))
        MyMonth = Val(Mid(Filepart, 6, 2))
        MyDay = Val(Mid(Filepart, 8, 2))
        MyHour = Val(Mid(Filepart, 11, 2))
        MyMinute = Val(Mid(Filepart, 13, 2))
        Return New DateTime(MyYear, MyMonth, MyDay, MyHour, MyMinute, 0)
    End Function


    Friend Sub CalcOpen()
        Dim myError As Exception
        Try
            ' Shell throws if the program cannot be started; the full exception text is then shown
            ' in a message box.
            Shell("calc.exe", AppWinStyle.NormalFocus)
        Catch myError
            MessageBox.Show(myError.ToString)
        End Try
    End Sub

    Friend Sub Zeichentabelle()
        Dim myError As Exception
        ' Handles failure like CalcOpen: an error starting the character map is caught and shown
        ' in full.
        Try
            Shell("charmap.exe", AppWinStyle.NormalFocus)
        Catch myError
            MessageBox.Show(myError.ToString)
        End Try
    End Sub

End Module
