' Maps a table name to the column layout of that table, returned as a rectangular string array
' with one row per column and five string entries per row. The single function builds a fresh
' array literal on each call and picks it with a Select Case on the name. The member table also
' branches on the global flag GloWingolf. Several tables take column names from KEYFIELDNAMES,
' KEYBTG and KEYKTO at call time. Nothing is cached between calls, so the result reflects those
' globals as they stand when the function runs, and a name that matches no case gets a placeholder
' array rather than an error.
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms

Partial Module Module1
    ''' <summary>
    ''' Returns, for TabName, an array whose first dimension indexes the columns and whose second
    ''' has five entries: column name, type keyword, a length, then two "0"/"1" flags. For the
    ''' standard "Mitglieder" layout there are 35 rows, so GetUpperBound(0) is 34 and
    ''' GetUpperBound(1) is 4. Numbers come back as text such as "16", not as Integer.
    ''' </summary>
    Private Function DBStructure_GetTableFields(ByVal TabName As String) As String(,)

        ' Default for an unmatched TabName: bounds (1, 0) give two rows of one element each, all
        ' Nothing. Every Case replaces it, so only unknown names return it, and reading column
        ' index 1 or above from it raises IndexOutOfRangeException.
        Dim StructureArray(1, 0) As String

        ' TabName must match one of the Case strings, umlauts included. Case lists such as
        ' "Notizen", "GruppeNotizen" give two names the same layout.
        Select Case TabName
            ' Both member layouts start with MNr and end with an Index row on MNr, but they hold
            ' 33 rows in the WinGoLF branch and 35 in the standard one. Most names come from
            ' KEYFIELDNAMES, so changing an entry there renames columns in both layouts and in
            ' "Gruppen".
            Case "Mitglieder"
                ' Prüfen, ob WinGoLF gestartet wurde.
                '===================================
                If (GloWingolf) Then
                    ' The fraternity layout has no Currency columns and lacks KEYFIELDNAMES 0, 7,
                    ' 10, 11, 12, 19, 20, 23 and 24. It adds index 15. Shared entries get other
                    ' lengths, e.g. index 4 is 30 characters here and 8 in the standard layout.
                    ' KEYFIELDNAMES(KF_EIN) has 1 in its fourth entry here but 0 there. "E-Mail"
                    ' contains a hyphen, so SQL must bracket it, and "Alter" is an SQL keyword.
                    StructureArray = {{"MNr", "Integer", "0", "0", "0"},
                                      {KEYFIELDNAMES(KF_EIN), "Date", "0", "1", "0"},
                                      {KEYFIELDNAMES(KF_AUS), "Date", "0", "1", "0"},
                                      {KEYFIELDNAMES(KF_STD), "Date", "0", "1", "0"},
                                      {"Grund", "VarWChar", "1", "1", "0"},
                                      {"Kennung", "VarWChar", "1", "1", "0"},
                                      {KEYFIELDNAMES(KF_TIT), "VarWChar", "40", "1", "0"},
                                      {KEYFIELDNAMES(KF_NAC), "VarWChar", "16", "0", "0"},
                                      {KEYFIELDNAMES(KF_VOR), "VarWChar", "20", "1", "0"},
                                      {KEYFIELDNAMES(KF_GEB), "Date", "0", "1", "0"},
                                      {"Alter", "SmallInt", "0", "1", "0"},
                                      {"AlterJubilar", "SmallInt", "0", "1", "0"},
                                      {KEYFIELDNAMES(KF_STR), "VarWChar", "37", "1", "0"},
                                      {KEYFIELDNAMES(KF_PLZ), "VarWChar", "30", "1", "0"},
                                      {KEYFIELDNAMES(KF_ORT), "VarWChar", "37", "1", "0"},
                                      {KEYFIELDNAMES(KF_LCD), "VarWChar", "2", "1", "0"},
                                      {"Land", "VarWChar", "23", "1", "0"},
                                      {"Aktivität", "VarWChar", "30", "1", "0"},
                                      {"Studium", "VarWChar", "60", "1", "0"},
                                      {"Leibbursch", "VarWChar", "40", "1", "0"},
                                      {"Telefon", "VarWChar", "17", "1", "0"},
                                      {"Fax", "VarWChar", "17", "1", "0"},
                                      {"Mobil", "VarWChar", "17", "1", "0"},
                                      {"E-Mail", "VarWChar", "40", "1", "0"},
                                      {"Unternehmen", "VarWChar", "50", "1", "0"},
                                      {"Berufsbezeichnung", "VarWChar", "50", "1", "0"},
                                      {"Position", "VarWChar", "50", "1", "0"},
                                      {"Website", "VarWChar", "120", "1", "0"},
                                      {"Bemerkung", "LongVarWChar", "0", "1", "0"},
                                      {KEYFIELDNAMES(KF_BIL), "VarWChar", "40", "1", "0"},
                                      {"Witwe", "VarWChar", "20", "1", "0"},
                                      {"LaLu", "Boolean", "0", "0", "0"},
                                      {"MNr", "Index", "0", "1", "1"}}
                Else
                    ' "Beitrag" + KEYBTG and "Beitrag" + KEYKTO join a fixed prefix to globals, so
                    ' these two column names follow whatever the globals hold at call time. The
                    ' same two names recur in "Gruppen". The three Currency rows are the only
                    ' money columns of this layout.
                    StructureArray = {{"MNr", "Integer", "0", "0", "0"},
                                      {KEYFIELDNAMES(KF_EIN), "Date", "0", "0", "0"},
                                      {KEYFIELDNAMES(KF_AUS), "Date", "0", "1", "0"},
                                      {KEYFIELDNAMES(KF_STD), "Date", "0", "1", "0"},
                                      {KEYFIELDNAMES(KF_ANR), "VarWChar", "16", "1", "0"},
                                      {KEYFIELDNAMES(KF_TIT), "VarWChar", "30", "1", "0"},
                                      {KEYFIELDNAMES(KF_NAC), "VarWChar", "16", "0", "0"},
                                      {KEYFIELDNAMES(KF_VOR), "VarWChar", "16", "1", "0"},
                                      {KEYFIELDNAMES(KF_STR), "VarWChar", "30", "1", "0"},
                                      {KEYFIELDNAMES(KF_PLZ), "VarWChar", "8", "1", "0"},
                                      {KEYFIELDNAMES(KF_ORT), "VarWChar", "25", "1", "0"},
                                      {KEYFIELDNAMES(KF_ZUS), "VarWChar", "21", "1", "0"},
                                      {KEYFIELDNAMES(KF_KEN), "VarWChar", "1", "1", "0"},
                                      {KEYFIELDNAMES(KF_ZAH), "VarWChar", "5", "1", "0"},
                                      {"Beitrag" + KEYBTG, "Currency", "0", "1", "0"},
                                      {"Ermäßigung", "Currency", "0", "1", "0"},
                                      {"Beitrag" + KEYKTO, "Currency", "0", "1", "0"},
                                      {KEYFIELDNAMES(KF_IBA), "VarWChar", "34", "1", "0"},
                                      {KEYFIELDNAMES(KF_BIC), "VarWChar", "11", "1", "0"},
                                      {KEYFIELDNAMES(KF_BAN), "VarWChar", "40", "1", "0"},
                                      {KEYFIELDNAMES(KF_VER), "VarWChar", "40", "1", "0"},
                                      {KEYFIELDNAMES(KF_GEB), "Date", "0", "1", "0"},
                                      {KEYFIELDNAMES(KF_DOS), "Date", "0", "1", "0"},
                                      {"Alter", "SmallInt", "0", "1", "0"},
                                      {"Merker", "Boolean", "0", "0", "0"},
                                      {"Telefon1", "VarWChar", "16", "1", "0"},
                                      {"Telefon2", "VarWChar", "16", "1", "0"},
                                      {"Mobil", "VarWChar", "16", "1", "0"},
                                      {"EMail1", "VarWChar", "40", "1", "0"},
                                      {"EMail2", "VarWChar", "40", "1", "0"},
                                      {"WWW", "VarWChar", "40", "1", "0"},
                                      {"Text", "VarWChar", "30", "1", "0"},
                                      {"Hinweise", "LongVarWChar", "0", "1", "0"},
                                      {KEYFIELDNAMES(KF_BIL), "VarWChar", "40", "1", "0"},
                                      {"MNr", "Index", "0", "1", "1"}}
                End If

            ' The first twelve rows repeat the standard member layout row for row, with the same
            ' KEYFIELDNAMES entries, types and lengths, except that the key is GNr instead of MNr.
            ' Vorsitzender, Schriftführer and Kassenwart are Integer like MNr, but only GNr gets
            ' an Index row.
            Case "Gruppen"
                StructureArray = {{"GNr", "Integer", "0", "0", "0"},
                                  {KEYFIELDNAMES(KF_EIN), "Date", "0", "0", "0"},
                                  {KEYFIELDNAMES(KF_AUS), "Date", "0", "1", "0"},
                                  {KEYFIELDNAMES(KF_STD), "Date", "0", "1", "0"},
                                  {KEYFIELDNAMES(KF_ANR), "VarWChar", "16", "1", "0"},
                                  {KEYFIELDNAMES(KF_TIT), "VarWChar", "30", "1", "0"},
                                  {KEYFIELDNAMES(KF_NAC), "VarWChar", "16", "0", "0"},
                                  {KEYFIELDNAMES(KF_VOR), "VarWChar", "16", "1", "0"},
                                  {KEYFIELDNAMES(KF_STR), "VarWChar", "30", "1", "0"},
                                  {KEYFIELDNAMES(KF_PLZ), "VarWChar", "8", "1", "0"},
                                  {KEYFIELDNAMES(KF_ORT), "VarWChar", "25", "1", "0"},
                                  {KEYFIELDNAMES(KF_ZUS), "VarWChar", "21", "1", "0"},
                                  {"Gruppe", "VarWChar", "30", "1", "0"},
                                  {"Beitrag" + KEYBTG, "Currency", "0", "1", "0"},
                                  {"Beitrag" + KEYKTO, "Currency", "0", "1", "0"},
                                  {"Vorsitzender", "Integer", "0", "1", "0"},
                                  {"Schriftführer", "Integer", "0", "1", "0"},
                                  {"Kassenwart", "Integer", "0", "1", "0"},
                                  {"Telefon", "VarWChar", "16", "1", "0"},
                                  {"EMail", "VarWChar", "40", "1", "0"},
                                  {"Hinweise", "LongVarWChar", "0", "1", "0"},
                                  {"GNr", "Index", "0", "1", "1"}}

            ' One layout serves both note tables, so "GruppeNotizen" also names its second column
            ' MNr. ID has "1" in the fifth entry here, as it does in most ID-keyed tables below.
            Case "Notizen", "GruppeNotizen"
                StructureArray = {{"ID", "Integer", "0", "0", "1"},
                                  {"MNr", "Integer", "0", "1", "0"},
                                  {"Datum", "Date", "0", "1", "0"},
                                  {"Notiz", "VarWChar", "80", "1", "0"},
                                  {"ID", "Index", "0", "1", "1"}}

            ' Shared by the member and group parameter tables. Unlike most ID-keyed tables here,
            ' the ID row has "0" in the fifth entry. Every row after ID carries "1" in the fourth
            ' entry.
            Case "MitgliedParameter", "GruppeParameter"
                StructureArray = {{"ID", "Integer", "0", "0", "0"},
                                  {"ColWidth", "Integer", "0", "1", "0"},
                                  {"Left", "Integer", "0", "1", "0"},
                                  {"Top", "Integer", "0", "1", "0"},
                                  {"Width", "Integer", "0", "1", "0"},
                                  {"Height", "Integer", "0", "1", "0"},
                                  {"FontColor", "Integer", "0", "1", "0"},
                                  {"BackColor", "Integer", "0", "1", "0"},
                                  {"FontBold", "Boolean", "0", "1", "0"},
                                  {"ReadOnly", "Boolean", "0", "1", "0"},
                                  {"Hide", "Boolean", "0", "1", "0"},
                                  {"ID", "Index", "0", "1", "1"}}

            ' Optionen has no ID and no Index row. Both of its rows are text: a 40-character NameI
            ' and an 80-character Option.
            Case "Optionen"
                StructureArray = {{"NameI", "VarWChar", "40", "1", "0"},
                                  {"Option", "VarWChar", "80", "1", "0"}}

            ' The eight-character NameI length recurs as the VarWChar Abschnitt column of both
            ' export tables below. Kassenbuch, Haushaltsplan and Kontenplan hold Abschnitt as
            ' Integer instead.
            Case "Abschnitt"
                StructureArray = {{"ID", "Integer", "0", "0", "1"},
                                  {"NameI", "VarWChar", "8", "1", "0"},
                                  {"ID", "Index", "0", "1", "1"}}

            ' The IBAN length 34 equals the KF_IBA length in the standard member layout. The NameI
            ' length 25 recurs as the text Konto column of KontenplanExport.
            Case "Konto"
                StructureArray = {{"ID", "Integer", "0", "0", "1"},
                                  {"NameI", "VarWChar", "25", "1", "0"},
                                  {"Bankleitzahl", "VarWChar", "8", "1", "0"},
                                  {"Kontonummer", "VarWChar", "12", "1", "0"},
                                  {"IBAN", "VarWChar", "34", "1", "0"},
                                  {"ID", "Index", "0", "1", "1"}}

            ' Among the three small name tables (Abschnitt, Konto, Position), only this NameI row
            ' has "0" in the fourth entry. Its length 30 matches the text Position column of
            ' HaushaltsplanExport.
            Case "Position"
                StructureArray = {{"ID", "Integer", "0", "0", "1"},
                                  {"NameI", "VarWChar", "30", "0", "0"},
                                  {"ID", "Index", "0", "1", "1"}}

            ' Abschnitt and Folge carry "0" in the fourth entry like ID, and every other column
            ' carries "1". MNr and GNr are both plain Integer columns, only ID gets an Index row,
            ' and Betrag is the one Currency column.
            Case "Kassenbuch"
                StructureArray = {{"ID", "Integer", "0", "0", "1"},
                                  {"Abschnitt", "Integer", "0", "0", "0"},
                                  {"Folge", "SmallInt", "0", "0", "0"},
                                  {"Datum", "Date", "0", "1", "0"},
                                  {"Position", "Integer", "0", "1", "0"},
                                  {"Verwendungszweck", "VarWChar", "35", "1", "0"},
                                  {"MNr", "Integer", "0", "1", "0"},
                                  {"GNr", "Integer", "0", "1", "0"},
                                  {"Steuersatz", "SmallInt", "0", "1", "0"},
                                  {"Betrag", "Currency", "0", "1", "0"},
                                  {"Konto", "Integer", "0", "1", "0"},
                                  {"Auszugsnummer", "Integer", "0", "1", "0"},
                                  {"ID", "Index", "0", "1", "1"}}

            ' No ID or Index row. Abschnitt and Folge, both flagged "0", lead the row as in
            ' Kassenbuch and Kontenplan, followed by three Currency columns HPlan0 to HPlan2.
            Case "Haushaltsplan"
                StructureArray = {{"Abschnitt", "Integer", "0", "0", "0"},
                                  {"Folge", "SmallInt", "0", "0", "0"},
                                  {"Position", "Integer", "0", "1", "0"},
                                  {"HPlan0", "Currency", "0", "1", "0"},
                                  {"HPlan1", "Currency", "0", "1", "0"},
                                  {"HPlan2", "Currency", "0", "1", "0"}}

            ' Kontenplan repeats the Abschnitt/Folge pair of Haushaltsplan with the same types,
            ' Integer and SmallInt, and adds an Integer Konto. Again there is no Index row.
            Case "Kontenplan"
                StructureArray = {{"Abschnitt", "Integer", "0", "0", "0"},
                                  {"Folge", "SmallInt", "0", "0", "0"},
                                  {"Konto", "Integer", "0", "1", "0"}}

            ' ColWidth is Single here but Integer in MitgliedParameter and GruppeParameter.
            Case "Buchparameter"
                StructureArray = {{"ID", "Integer", "0", "0", "1"},
                                  {"ColWidth", "Single", "0", "1", "0"},
                                  {"ID", "Index", "0", "1", "1"}}

            ' No key row. Folge and Auto carry "0" in the fourth entry. Funktion's 255 characters
            ' is the longest VarWChar length in this file, shared only with EMails.Anlagen and
            ' Serienbriefe.Datenfelder.
            Case "Funktionen"
                StructureArray = {{"Folge", "SmallInt", "0", "0", "0"},
                                  {"Auto", "Boolean", "0", "0", "0"},
                                  {"Funktion", "VarWChar", "255", "1", "0"}}

            ' Shared by both log tables. Art is one character and Datenfeld 15, while Mitglied,
            ' WertAlt and WertNeu are 30 characters each.
            Case "Logbuch", "GruppeLogbuch"
                StructureArray = {{"ID", "Integer", "0", "0", "1"},
                                  {"Art", "VarWChar", "1", "1", "0"},
                                  {"Datum", "Date", "0", "1", "0"},
                                  {"MNr", "Integer", "0", "1", "0"},
                                  {"Mitglied", "VarWChar", "30", "1", "0"},
                                  {"Datenfeld", "VarWChar", "15", "1", "0"},
                                  {"WertAlt", "VarWChar", "30", "1", "0"},
                                  {"WertNeu", "VarWChar", "30", "1", "0"},
                                  {"ID", "Index", "0", "1", "1"}}

            ' Pairs a 12-character TBoxName with a 30-character TBoxText, keyed by an ID that has
            ' its own Index row.
            Case "AutoComplete"
                StructureArray = {{"ID", "Integer", "0", "0", "1"},
                                  {"TBoxName", "VarWChar", "12", "1", "0"},
                                  {"TBoxText", "VarWChar", "30", "1", "0"},
                                  {"ID", "Index", "0", "1", "1"}}

            ' Besides ID, Datum and Konto are flagged "0" in the fourth entry. Konto is
            ' 30-character text here, whereas Kassenbuch and Kontenplan hold Konto as Integer.
            Case "Einzugsparameter"
                StructureArray = {{"ID", "Integer", "0", "0", "1"},
                                  {"Datum", "Date", "0", "0", "0"},
                                  {"Konto", "VarWChar", "30", "0", "0"},
                                  {"VerwendungszweckA", "VarWChar", "69", "1", "0"},
                                  {"ID", "Index", "0", "1", "1"}}

            ' No ID or Index row. Einzug is an Integer flagged "0", and VerwendungszweckB has the
            ' same length of 69 as VerwendungszweckA in Einzugsparameter.
            Case "Einzugsdaten"
                StructureArray = {{"Einzug", "Integer", "0", "0", "0"},
                                  {"MNr", "Integer", "0", "1", "0"},
                                  {"VerwendungszweckB", "VarWChar", "69", "1", "0"},
                                  {"Betrag", "Currency", "0", "1", "0"}}
            ' Both combo text tables share three columns and have no key row. Every row here,
            ' Datenfeld and Folge included, carries "1" in the fourth entry.
            Case "Combotexte", "GruppeCombotexte"

                StructureArray = {{"Datenfeld", "SmallInt", "0", "1", "0"},
                                  {"Folge", "SmallInt", "0", "1", "0"},
                                  {"Combotext", "VarWChar", "32", "1", "0"}}

            ' Listen and Importparameter have identical rows. LongVarWChar gets length "0" because
            ' every non-VarWChar type in this file has "0" there, while every VarWChar row has a
            ' positive length.
            Case "Listen"
                StructureArray = {{"Name", "VarWChar", "30", "1", "0"},
                                  {"Liste", "LongVarWChar", "0", "1", "0"}}

            ' No ID or Index row. Betreff allows 80 characters and Anlagen 255, and Inhalt is
            ' LongVarWChar with length "0".
            Case "EMails"
                StructureArray = {{"Name", "VarWChar", "30", "1", "0"},
                                  {"Betreff", "VarWChar", "80", "1", "0"},
                                  {"Anlagen", "VarWChar", "255", "1", "0"},
                                  {"Inhalt", "LongVarWChar", "0", "1", "0"}}

            ' Uses the ID-plus-Index pattern. An, Mitglied and Vorlage are 30 characters each, the
            ' same length as Mitglied in the log tables.
            Case "EMailsLog"
                StructureArray = {{"ID", "Integer", "0", "0", "1"},
                                  {"Datum", "Date", "0", "1", "0"},
                                  {"An", "VarWChar", "30", "1", "0"},
                                  {"Mitglied", "VarWChar", "30", "1", "0"},
                                  {"Vorlage", "VarWChar", "30", "1", "0"},
                                  {"ID", "Index", "0", "1", "1"}}

            ' Holds ID with its Index row, an Integer RelaID flagged "0", and a 50-character
            ' Anlage. AnlMitglieder below has exactly these rows.
            Case "AnlKassenbuch"
                StructureArray = {{"ID", "Integer", "0", "0", "1"},
                                  {"RelaID", "Integer", "0", "0", "0"},
                                  {"Anlage", "VarWChar", "50", "1", "0"},
                                  {"ID", "Index", "0", "1", "1"}}

            ' Same rows as AnlKassenbuch, but in its own Case, so editing one layout leaves the
            ' other unchanged.
            Case "AnlMitglieder"
                StructureArray = {{"ID", "Integer", "0", "0", "1"},
                                  {"RelaID", "Integer", "0", "0", "0"},
                                  {"Anlage", "VarWChar", "50", "1", "0"},
                                  {"ID", "Index", "0", "1", "1"}}
            ' Same two rows as Listen.
            Case "Importparameter"
                StructureArray = {{"Name", "VarWChar", "30", "1", "0"},
                                  {"Liste", "LongVarWChar", "0", "1", "0"}}


            ' Abschnitt and Position are text here, with lengths 8 and 30 matching the NameI
            ' lengths of Abschnitt and Position, where Haushaltsplan stores them as Integer. Folge
            ' is Integer instead of SmallInt. "Plan+1" and "Plan+2" contain a plus sign, so SQL
            ' text naming them must quote the identifier.
            Case "HaushaltsplanExport"
                StructureArray = {{"Abschnitt", "VarWChar", "8", "1", "0"},
                                  {"Folge", "Integer", "0", "1", "0"},
                                  {"Position", "VarWChar", "30", "1", "0"},
                                  {"Anzahl", "Integer", "0", "1", "0"},
                                  {"Summe", "Currency", "0", "1", "0"},
                                  {"Differenz", "Currency", "0", "1", "0"},
                                  {"Plan", "Currency", "0", "1", "0"},
                                  {"Plan+1", "Currency", "0", "1", "0"},
                                  {"Plan+2", "Currency", "0", "1", "0"}}

            ' Konto becomes 25-character text here, matching Konto.NameI, and Bankleitzahl keeps
            ' the length 8 it has in Konto. Every row carries "1" in the fourth entry.
            Case "KontenplanExport"
                StructureArray = {{"Abschnitt", "VarWChar", "8", "1", "0"},
                                  {"Folge", "Integer", "0", "1", "0"},
                                  {"Konto", "VarWChar", "25", "1", "0"},
                                  {"Anzahl", "Integer", "0", "1", "0"},
                                  {"Summe", "Currency", "0", "1", "0"},
                                  {"Bankleitzahl", "VarWChar", "8", "1", "0"},
                                  {"Kontonummer", "VarWChar", "10", "1", "0"}}

            ' Every row except the Index row has "0" in the fourth entry. PreisProEinheit and
            ' PreisProTag are Currency, and Steuer is Single.
            Case "Zählertypen"
                StructureArray = {{"ID", "Integer", "0", "0", "1"},
                                  {"Typ", "VarWChar", "10", "0", "0"},
                                  {"PreisProEinheit", "Currency", "0", "0", "0"},
                                  {"PreisProTag", "Currency", "0", "0", "0"},
                                  {"Steuer", "Single", "0", "0", "0"},
                                  {"ID", "Index", "0", "1", "1"}}

            ' MNr and Zählertyp are Integer columns flagged "0" like ID. Zählername is 10
            ' characters, as in Zählerabrechnung.
            Case "Zähler"
                StructureArray = {{"ID", "Integer", "0", "0", "1"},
                                  {"MNr", "Integer", "0", "0", "0"},
                                  {"Zählertyp", "Integer", "0", "0", "0"},
                                  {"Zählername", "VarWChar", "10", "0", "0"},
                                  {"ID", "Index", "0", "1", "1"}}

            ' All rows except the Index row have "0" in the fourth entry. Zählerstand is Currency
            ' and abgerechnet is Boolean.
            Case "Zählerstände"
                StructureArray = {{"ID", "Integer", "0", "0", "1"},
                                  {"ZID", "Integer", "0", "0", "0"},
                                  {"Ablesedatum", "Date", "0", "0", "0"},
                                  {"Zählerstand", "Currency", "0", "0", "0"},
                                  {"abgerechnet", "Boolean", "0", "0", "0"},
                                  {"ID", "Index", "0", "1", "1"}}

            ' No ID or Index row, and Datum is 19-character text rather than Date. StandAlt,
            ' StandNeu and Verbrauch are Single, while Zählerstände stores Zählerstand as
            ' Currency. Steuer is Currency here but Single in Zählertypen.
            Case "Zählerabrechnung"
                StructureArray = {{"Datum", "VarWChar", "19", "0", "0"},
                                  {"ZMNr", "Integer", "0", "1", "0"},
                                  {"Zählertyp", "VarWChar", "10", "1", "0"},
                                  {"ZID", "Integer", "0", "1", "0"},
                                  {"Zählername", "VarWChar", "10", "1", "0"},
                                  {"DatumAlt", "Date", "0", "1", "0"},
                                  {"DatumNeu", "Date", "0", "1", "0"},
                                  {"StandAlt", "Single", "0", "1", "0"},
                                  {"StandNeu", "Single", "0", "1", "0"},
                                  {"Verbrauch", "Single", "0", "1", "0"},
                                  {"Tage", "SmallInt", "0", "1", "0"},
                                  {"PreisProEinheit", "Currency", "0", "1", "0"},
                                  {"PreisProTag", "Currency", "0", "1", "0"},
                                  {"Steuer", "Currency", "0", "1", "0"},
                                  {"Kosten", "Currency", "0", "1", "0"},
                                  {"abgerechnet", "Boolean", "0", "1", "0"}}

            ' The only layout whose ID row carries "1" in the fourth entry and "0" in the fifth.
            ' It has no Index row, and IDBuchung is a second Integer.
            Case "Zuwendungen"
                StructureArray = {{"ID", "Integer", "0", "1", "0"},
                                  {"Datum", "Date", "0", "1", "0"},
                                  {"Betrag", "Currency", "0", "1", "0"},
                                  {"Text", "VarWChar", "8", "1", "0"},
                                  {"IDBuchung", "Integer", "0", "1", "0"}}

            ' Nine text columns follow ID. Each _Bez/_Mit pair has equal lengths (20, 20 and 50),
            ' Aktion is 5 characters and Feldreihe 100.
            Case "Verknüpfungen"
                StructureArray = {{"ID", "Integer", "0", "0", "1"},
                                  {"Aufgabe", "VarWChar", "40", "1", "0"},
                                  {"Ref_Bez", "VarWChar", "20", "1", "0"},
                                  {"Ref_Mit", "VarWChar", "20", "1", "0"},
                                  {"Inh_Bez", "VarWChar", "20", "1", "0"},
                                  {"Inh_Mit", "VarWChar", "20", "1", "0"},
                                  {"Bed_Bez", "VarWChar", "50", "1", "0"},
                                  {"Bed_Mit", "VarWChar", "50", "1", "0"},
                                  {"Aktion", "VarWChar", "5", "1", "0"},
                                  {"Feldreihe", "VarWChar", "100", "1", "0"},
                                  {"ID", "Index", "0", "1", "1"}}

            ' Revers and RelOnly are Boolean rows flagged "0" in the fourth entry. Tabelle allows
            ' 10 characters and Datenfelder 255.
            Case "Serienbriefe"
                StructureArray = {{"ID", "Integer", "0", "0", "1"},
                                  {"Serie", "VarWChar", "40", "1", "0"},
                                  {"Tabelle", "VarWChar", "10", "1", "0"},
                                  {"Datenfelder", "VarWChar", "255", "1", "0"},
                                  {"Revers", "Boolean", "0", "0", "0"},
                                  {"RelOnly", "Boolean", "0", "0", "0"},
                                  {"ID", "Index", "0", "1", "1"}}

        End Select

        ' Returns the layout of the matched Case or the (1, 0) placeholder. Each call creates a
        ' new array, so a caller may change the returned one without affecting later calls.
        Return StructureArray

    End Function

End Module
