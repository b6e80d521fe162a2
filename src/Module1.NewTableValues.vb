' Builds sample or default rows for a table chosen by name and returns them as a two-dimensional
' string array. Each inner brace is one row, so the first index picks a row and the second picks a
' column. Several tables have two data sets, chosen by the shared flags GloDravidor and
' GloDatenbankart. Some row contents are built from other shared state when the function is
' called: GloKeyF, KEYFIELDNAMES, the current date and the product version.
Imports ADODB
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Partial Module Module1

    ''' <summary>
    ''' Array literals are typed by their target here, so numbers, dates and Shorts are turned into
    ''' strings when they are assigned to Inhalt. A rectangular literal needs every row to have the
    ''' same length, so within one table all rows share a width. For example, Gruppen rows have 21
    ''' columns and Mitglieder rows have 33.
    ''' </summary>
    Private Function AddNewFieldGetValues(TabName As String) As String(,)
        ' Default result is a 2 by 1 array of empty strings. It is returned for unknown table
        ' names and for Mitglieder when GloDravidor is True.
        Dim Inhalt(,) As String = {{""}, {""}}
        ' Names matching no Case leave Inhalt at its default rather than raising an error.
        Select Case TabName
            Case "Gruppen"
                ' Today becomes a date string without a time part, formatted by the current
                ' culture.
                Inhalt = {{1, Today, "", "", "Herr/Frau", "", "Mustermann", "Max", "Musterweg 1", "12345", "Musterstadt", "", "Mustergruppe", 120, 0, 1, 1, 1, "01234 567890", "info@beispielclub.example", "Hinweise"}}
            Case "Mitglieder"
                ' Member sample data exists only for the non-Dravidor layout.
                If GloDravidor = False Then
                    ' This single row has 33 columns, against 21 for Gruppen, so Gruppen and
                    ' Mitglieder data cannot be swapped.
                    Inhalt = {{1, Today, "", "", "Herr/Frau", "", "Mustermann", "Max", "Musterweg 1", "12345", "Musterstadt", "", "X", 1, 120, 0, -120, "", "", "", "", "", "", "", 0, "01234 567890", "", "", "info@beispielclub.example", "", "http://www.beispielclub.example", "Text", "Hinweise"}}
                End If
            Case "MitgliedParameter"
                ' Both masks have six columns per row. Only the Dravidor set varies the second
                ' column; the other set holds 100 in every row.
                If GloDravidor Then
                    ' The first column runs from 0 without gaps. The Dravidor mask has 32 rows,
                    ' the other mask 34, and each set fits only its own mask.
                    Inhalt = {{0, 59, 45, 10, 95, 21}, {1, 88, 255, 10, 110, 21}, {2, 82, 435, 10, 110, 21},
                          {3, 90, 255, 40, 105, 21}, {4, 52, 440, 40, 45, 21}, {5, 53, 100, 40, 40, 21}, {6, 111, 140, 85, 166, 21},
                          {7, 111, 140, 135, 165, 21}, {8, 102, 140, 110, 165, 21}, {9, 104, 455, 90, 115, 21}, {10, 66, 575, 120, 75, 21},
                          {11, 41, 455, 120, 75, 21}, {12, 162, 140, 160, 220, 21}, {13, 61, 140, 185, 200, 21}, {14, 92, 140, 210, 200, 21},
                          {15, 150, 140, 235, 93, 21}, {16, 117, 140, 260, 200, 21}, {17, 76, 425, 150, 225, 21}, {18, 149, 425, 180, 225, 21},
                          {19, 96, 425, 210, 225, 21}, {20, 135, 140, 305, 185, 21}, {21, 105, 140, 330, 185, 21}, {22, 134, 140, 355, 185, 21},
                          {23, 92, 505, 280, 330, 21}, {24, 291, 505, 305, 328, 21}, {25, 293, 505, 355, 329, 21}, {26, 251, 505, 330, 330, 21},
                          {27, 150, 140, 385, 697, 21}, {28, 97, 140, 415, 698, 59}, {29, 147, 650, 15, 175, 219}, {30, 66, 505, 245, 265, 21},
                          {31, 21, 415, 245, 20, 20}}
                Else
                    ' This set has 34 rows, numbered 0 to 33.
                    Inhalt = {{0, 100, 95, 20, 65, 21}, {1, 100, 285, 20, 110, 21}, {2, 100, 285, 45, 110, 21}, {3, 100, 95, 45, 110, 21},
                          {4, 100, 95, 90, 110, 21}, {5, 100, 285, 90, 95, 21}, {6, 100, 95, 130, 110, 21}, {7, 100, 285, 130, 95, 21},
                          {8, 100, 210, 175, 160, 21}, {9, 100, 95, 205, 70, 21}, {10, 100, 210, 205, 135, 21}, {11, 100, 210, 235, 135, 21},
                          {12, 100, 460, 95, 40, 21}, {13, 100, 475, 195, 40, 21}, {14, 100, 475, 345, 90, 21}, {15, 100, 655, 345, 90, 21},
                          {16, 100, 475, 375, 90, 21}, {17, 100, 475, 225, 110, 21}, {18, 100, 475, 255, 110, 21}, {19, 100, 475, 285, 185, 21},
                          {20, 100, 475, 315, 180, 21}, {21, 100, 210, 265, 100, 21}, {22, 100, 660, 225, 60, 21}, {23, 100, 210, 295, 69, 21},
                          {24, 100, 460, 65, 20, 20}, {25, 100, 85, 325, 121, 21}, {26, 100, 85, 355, 125, 21}, {27, 100, 85, 385, 125, 21},
                          {28, 100, 85, 415, 245, 21}, {29, 100, 85, 445, 245, 21}, {30, 100, 390, 445, 349, 21}, {31, 100, 390, 410, 344, 21},
                          {32, 100, 85, 475, 655, 66}, {33, 100, 560, 10, 154, 145}}
                End If
            Case "GruppeParameter"
                ' This set has 21 rows numbered 0 to 20 and the same six-column shape as
                ' MitgliedParameter, with the same second column of 100. It has no variant.
                Inhalt = {{0, 100, 65, 10, 72, 21}, {1, 100, 490, 10, 120, 21}, {2, 100, 490, 40, 120, 21}, {3, 100, 300, 10, 120, 21},
                          {4, 100, 160, 125, 142, 21}, {5, 100, 160, 150, 167, 21}, {6, 100, 160, 175, 168, 21}, {7, 100, 160, 200, 168, 21},
                          {8, 100, 160, 225, 280, 21}, {9, 100, 160, 250, 104, 21}, {10, 100, 160, 275, 240, 21}, {11, 100, 160, 300, 208, 21},
                          {12, 100, 65, 40, 193, 21}, {13, 100, 490, 85, 107, 21}, {14, 100, 490, 110, 113, 21}, {15, 100, 575, 170, 79, 21},
                          {16, 100, 575, 225, 81, 21}, {17, 100, 575, 195, 78, 21}, {18, 100, 500, 260, 168, 21}, {19, 100, 460, 300, 207, 21},
                          {20, 100, 160, 335, 513, 63}}
            Case "Optionen"
                ' These are key/value pairs, eight rows of two columns. The Version and
                ' Datenbankart values are read when the function runs, so they reflect the running
                ' application and the current GloDatenbankart.
                Inhalt = {{"Version", Application.ProductVersion}, {"KB_Name", "Musterverein für Vereinssoftware"}, {"DB_Maske_Left", 50},
                          {"DB_Maske_Top", 50}, {"DB_Maske_Width", 770}, {"DB_Maske_Height", 730}, {">Normalbeitrag", 240},
                          {"Datenbankart", GloDatenbankart}}
            Case "Abschnitt"
                ' Year(Now) yields the current year as a number, for example 2024 becomes "2024".
                Inhalt = {{"X", Year(Now)}}
            Case "Konto"
                Inhalt = {{"X", "Girokonto"}, {"X", "Sparkasse"}}
            Case "Position"
                ' InStr returns 0 when "H" does not occur, including for an empty or Nothing
                ' GloDatenbankart. Those cases take the Else branch.
                If InStr(GloDatenbankart, "H") > 0 Then
                    ' There are 15 rows. Plain names are mixed with entries beginning "#" followed
                    ' by two digits.
                    Inhalt = {{"X", "Anfangskassenstand"}, {"X", "Lebensmittel"}, {"X", "Restaurants"}, {"X", "Kleidung"},
                              {"X", "Wohnen"}, {"X", "Miete"}, {"X", "Auto"}, {"X", "Diverses"}, {"X", "#08 SUMME"}, {"X", "Reisen"}, {"X", "Hotels"},
                              {"X", "Feiern"}, {"X", "Kultur"}, {"X", "Sonstiges"}, {"X", "#05 AUSGABEN"}}
                Else
                    ' This set also has 15 rows. Besides "#" entries it contains entries beginning
                    ' ". " and "/ ", which differ from the "H" set.
                    Inhalt = {{"X", "Anfangskassenstand"}, {"X", "Beitrag KTO"}, {"X", "Spenden"}, {"X", "#02 EINNAHMEN"},
                              {"X", ". Kommentar"}, {"X", "Miete"}, {"X", "Energiekosten"}, {"X", "Versicherungen"},
                              {"X", "#03 fixe Kosten"},
                              {"X", "/ Seitenumbruch"}, {"X", "Porto"}, {"X", "Rundschreiben"}, {"X", "Telefon"}, {"X", "#03 Verwaltung"},
                              {"X", "#06 AUSGABEN"}}
                End If
            Case "Haushaltsplan"
                If InStr(GloDatenbankart, "H") > 0 Then
                    ' There are 15 rows here too, the same count as the matching Position set. The
                    ' second and third columns start 1, 1, 2, 3 and end at 14, so the value 1
                    ' appears twice.
                    Inhalt = {{1, 1, 1, 0, 0, 0}, {1, 1, 1, 3600, 3600, 3600}, {1, 2, 2, 1800, 1800, 1800},
                              {1, 3, 3, 3600, 3600, 3600}, {1, 4, 4, 2400, 2400, 2400}, {1, 5, 5, 6000, 6000, 6000},
                              {1, 6, 6, 3600, 3600, 3600}, {1, 7, 7, 1200, 1200, 1200}, {1, 8, 8, 0, 0, 0},
                              {1, 9, 9, 1200, 1200, 1200}, {1, 10, 10, 1000, 1000, 1000}, {1, 11, 11, 1000, 1000, 1000},
                              {1, 12, 12, 600, 600, 600}, {1, 13, 13, 1000, 1000, 1000}, {1, 14, 14, 0, 0, 0}}
                Else
                    ' The second and third columns run 1 to 15. The last three columns hold signed
                    ' amounts that change from column to column, for example 6400, 6500, 6600 in
                    ' the second row.
                    Inhalt = {{1, 1, 1, 1000, 1000, 1000}, {1, 2, 2, 6400, 6500, 6600}, {1, 3, 3, 300, 350, 400},
                              {1, 4, 4, 0, 0, 0}, {1, 5, 5, -1, 0, 0}, {1, 6, 6, -2300, -2400, -2500}, {1, 7, 7, -900, -1000, -1100},
                              {1, 8, 8, -500, -550, -600}, {1, 9, 9, 0, 0, 0}, {1, 10, 10, -1, 0, 0}, {1, 11, 11, -300, -320, -350},
                              {1, 12, 12, -400, -410, -420}, {1, 13, 13, -1000, -1100, -1200}, {1, 14, 14, 0, 0, 0}, {1, 15, 15, 0, 0, 0}}
                End If
            Case "Kassenbuch"
                ' Now carries the time as well as the date, so the string differs from the Today
                ' strings used above.
                Inhalt = {{"X", 1, 1, Now, 1, "Übertrag vom Vorjahr", "", "", "", 1000, 1}}
            Case "Kontenplan"
                Inhalt = {{1, 1, 1}}
            Case "Funktionen"
                If GloDravidor Then
                    ' Rows 1, 2 and 4 of the Dravidor set have the value 1 in the second column.
                    ' The fourth row's formula text is put together from the current KEYFIELDNAMES
                    ' entries, so renamed key fields change the text.
                    Inhalt = {{1, 1, "Alter := (Geburtstag # 0) * (DATE - Geburtstag) / 365 - 0,5"},
                              {2, 1,
                               "AlterJubilar := (Geburtstag # 0) * YEAR(DATE) - YEAR(Geburtstag)"},
                              {3, 1, "Land := LAND(LCode)"},
                              {4, 1, KEYFIELDNAMES(KF_BIL) + " := " + KEYFIELDNAMES(KF_NAC) + " + ' ' + " + KEYFIELDNAMES(KF_VOR) + " + '.jpg'"}}
                Else
                    ' The other set has three rows. Its third row has 0 in the second column, and
                    ' the image-name formula moves up to the second row.
                    Inhalt = {{1, 1, "Alter := (Geburtstag # 0) * (DATE - Geburtstag) / 365 - 0,5"},
                              {2, 1, KEYFIELDNAMES(KF_BIL) + " := " + KEYFIELDNAMES(KF_NAC) + " + ' ' + " + KEYFIELDNAMES(KF_VOR) + " + '.jpg'"},
                              {3, 0, "Beitrag SOLL := WERT(Normalbeitrag) - Ermäßigung"}}
                End If
            Case "Combotexte"
                ' These are Shorts from GloKeyF. They become strings when placed in the String
                ' array.
                Dim Feld As Short = GloKeyF(KF_ANR)
                Dim Land As Short = GloKeyF(KF_LCD)
                ' There are 13 rows: four keyed by Feld and nine by Land. Each group is numbered
                ' from 1, and each starts with an empty text.
                Inhalt = {{Feld, 1, ""}, {Feld, 2, "Herrn"}, {Feld, 3, "Frau"}, {Feld, 4, "Firma"},
                          {Land, 1, ""}, {Land, 2, "DE"}, {Land, 3, "FR"}, {Land, 4, "DK"}, {Land, 5, "BE"}, {Land, 6, "NL"},
                          {Land, 7, "SE"}, {Land, 8, "CH"}, {Land, 9, "AT"}}
        End Select
        ' Inhalt is never Nothing. An unknown name, or Mitglieder with GloDravidor True, returns
        ' the two-row default.
        Return Inhalt
    End Function

End Module
