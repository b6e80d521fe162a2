' Builds predefined print layouts as one text per name passed to GetNormListe. Each layout is a
' run of CRLF-separated lines grouped under bracketed markers such as [Daten], [PSetup], [Liste]
' and [Blatt]. Member layouts start from the text of MitgliederDaten and mostly end with
' MitgliederBlatt, while the cash book, budget, account, meter billing and directory layouts write
' their own data query and page headings. Entries name their data through KEYFIELDNAMES, through
' literal column names, or, in the all-fields layouts, through the columns of Mitglieder read from
' an ADODB recordset on GloADOConn. A name that matches no case yields an empty string.
Imports System.Net.Mail
Imports MySql.Data.MySqlClient
Imports System.Drawing.Imaging
Imports System.Security.Cryptography
Partial Module Module1

    ''' <summary>
    ''' Returns the layout for LName by appending to the function's own return variable, line by
    ''' line. Every entry line starts with a type word (Text, FFix, FVar, FSum, BiRe, BiQD or RaRe),
    ''' followed by semicolon-separated Key=Value pairs that end with Conte. Because Conte comes
    ''' last, a column name or text joined onto it always ends the line. Decimal font sizes are
    ''' written with a comma, as in FSize=9,75, in every case here.
    ''' </summary>
    Friend Function GetNormListe(ByVal LName As String) As String
        'Vereinsliste

        Dim i As Int16
        Dim j As Int16

        ' Starting empty matters because the Select has no Case Else, so an LName that matches no
        ' label returns this empty string unchanged.
        GetNormListe = ""

        ' Each label must equal LName as a whole string under the module's Option Compare setting.
        ' Einspaltig/Zweispaltig and Abrechnung+/Abrechnung++ each share one branch through a
        ' comma-separated label list, and that branch then looks at LName again to pick its
        ' variant.
        Select Case LName
            ' Single-row member list with name and postal address, one record per line.
            Case "Mitglieder1"
                ' None of the branches that start with MitgliederDaten writes a [Daten] or
                ' [PSetup] marker of its own; each appends its settings line directly after that
                ' text. Kassenbuch, Haushalt and similar branches instead write both markers
                ' explicitly.
                GetNormListe = MitgliederDaten()
                GetNormListe = GetNormListe & vbCrLf & "Landscape=False;Top=39;Bottom=39;Left=118;Right=39;Kopf=80;RecH=32;Fuss=48;Spal=1;Rahm=2;Tren=1"
                GetNormListe = GetNormListe & vbCrLf & "[Liste]"
                ' The surname is an FFix entry and the first name an FVar entry at a larger OPosX.
                ' The same FFix/FVar pairing of KF_NAC with KF_VOR, and of KF_PLZ with KF_ORT,
                ' recurs in most member layouts below.
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=12;OPosY=4;OWidt=153;OHeig=21;FName=Arial;FAlig=0;FSize=9,75;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_NAC)
                ' The first name starts at x=96, inside the surname box that runs from 12 to 165
                ' (12+153). Likewise the place entry below starts at 472, inside the postcode box
                ' from 464 to 551.
                GetNormListe = GetNormListe & vbCrLf & "FVar;OPosX=96;OPosY=4;OWidt=146;OHeig=21;FName=Arial;FAlig=0;FSize=9,75;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_VOR)
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=252;OPosY=4;OWidt=196;OHeig=21;FName=Arial;FAlig=0;FSize=9,75;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_STR)
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=464;OPosY=4;OWidt=87;OHeig=21;FName=Arial;FAlig=0;FSize=9,75;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_PLZ)
                GetNormListe = GetNormListe & vbCrLf & "FVar;OPosX=472;OPosY=4;OWidt=184;OHeig=21;FName=Arial;FAlig=0;FSize=9,75;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_ORT)
                ' MitgliederBlatt's text is appended directly, with no vbCrLf added here, unlike
                ' each entry line. Its argument is the title for this list; Mitglieder3 passes the
                ' same title.
                GetNormListe = GetNormListe & MitgliederBlatt("Mitgliederliste")
            Case "Mitglieder3"
                ' Multi-row member list. It reuses the shared MitgliederNameGebEin and
                ' MitgliederStraOrtZus blocks and adds optional telephone and email entries. RecH
                ' is 81 instead of 32, which leaves room for the Email entry on the second row at
                ' OPosY=28 (28+21=49).
                GetNormListe = MitgliederDaten()

                GetNormListe = GetNormListe & vbCrLf & "Landscape=False;Top=39;Bottom=39;Left=118;Right=39;Kopf=80;RecH=81;Fuss=39;Spal=1;Rahm=2;Tren=1"
                GetNormListe = GetNormListe & vbCrLf & "[Liste]"
                ' When both operands are strings, + concatenates just as & does, so the name block
                ' is added first and the address block second.
                GetNormListe = GetNormListe + MitgliederNameGebEin()
                GetNormListe = GetNormListe + MitgliederStraOrtZus()

                ' The telephone and email entries are added only when DBFieldNumFromName returns a
                ' positive number for that literal column name. A result of 0 or less leaves the
                ' entry out of the layout entirely.
                If DBFieldNumFromName("Telefon") > 0 Then
                    GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=516;OPosY=4;OWidt=136;OHeig=21;FName=Arial;FAlig=0;FSize=9,75;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Telefon"
                End If

                ' The Tel: label is a plain Text entry and is appended whether or not the Telefon
                ' entry above was added. It sits at x=480 with width 29, ending at 509, just left
                ' of the number at 516.
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=480;OPosY=4;OWidt=29;OHeig=21;FName=Arial;FAlig=1;FSize=9,75;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Tel:"

                ' Email goes on the second row, directly under the Tel: label position (x=480),
                ' and has no label of its own.
                If DBFieldNumFromName("Email") > 0 Then
                    GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=480;OPosY=28;OWidt=173;OHeig=21;FName=Arial;FAlig=0;FSize=9,75;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Email"
                End If

                GetNormListe = GetNormListe & MitgliederBlatt("Mitgliederliste")


            Case "Bilder1"
                ' Same name and address blocks and the same RecH=81 as Mitglieder3, plus a BiRe
                ' entry for KEYFIELDNAMES(KF_BIL). The BiRe box starts at OPosY=1 and is 80 high,
                ' so it ends at 81, exactly the RecH value.
                GetNormListe = MitgliederDaten()
                GetNormListe = GetNormListe & vbCrLf & "Landscape=False;Top=39;Bottom=39;Left=118;Right=39;Kopf=80;RecH=81;Fuss=39;Spal=1;Rahm=2;Tren=1"
                GetNormListe = GetNormListe & vbCrLf & "[Liste]"
                GetNormListe = GetNormListe + MitgliederNameGebEin()
                GetNormListe = GetNormListe + MitgliederStraOrtZus()
                GetNormListe = GetNormListe & vbCrLf & "BiRe;OPosX=560;OPosY=1;OWidt=80;OHeig=80;FName=Arial;FAlig=0;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=1;PColr=-16777216;Conte=" & KEYFIELDNAMES(KF_BIL)
                GetNormListe = GetNormListe & MitgliederBlatt("Mitglieder mit Bildern")
            Case "Bilder2"

                GetNormListe = MitgliederDaten()
                ' Spal=2 variant of Bilder1. It has no address block, and the BiRe entry moves
                ' from x=560 to x=250. It passes the same MitgliederBlatt title as Bilder1.
                GetNormListe = GetNormListe & vbCrLf & "Landscape=False;Top=39;Bottom=39;Left=118;Right=39;Kopf=80;RecH=81;Fuss=39;Spal=2;Rahm=2;Tren=1"
                GetNormListe = GetNormListe & vbCrLf & "[Liste]"
                GetNormListe = GetNormListe & MitgliederNameGebEin()
                GetNormListe = GetNormListe & vbCrLf & "BiRe;OPosX=250;OPosY=1;OWidt=80;OHeig=80;FName=Arial;FAlig=0;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=1;PColr=-16777216;Conte=" & KEYFIELDNAMES(KF_BIL)
                GetNormListe = GetNormListe & MitgliederBlatt("Mitglieder mit Bildern")


            Case "Adressen3"
                GetNormListe = MitgliederDaten()
                ' The address label layouts set every margin, Kopf, Fuss, Rahm and Tren to 0. Only
                ' Spal (3 here, 4 in Adressen4) and RecH=116 are non-zero.
                GetNormListe = GetNormListe & vbCrLf & "Landscape=False;Top=0;Bottom=0;Left=0;Right=0;Kopf=0;RecH=116;Fuss=0;Spal=3;Rahm=0;Tren=0"
                GetNormListe = GetNormListe & vbCrLf & "[Liste]"

                ' The sender line is a fixed Text entry with FLine=True. Its Conte wording asks
                ' for the text to be adapted, so the user edits it in the generated layout rather
                ' than in the data.
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=16;OPosY=10;OWidt=300;OHeig=23;" &
                              "FName=Arial;FAlig=0;FSize=9;FBold=False;FItal=False;FLine=True;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;" &
                              "Conte=Absenderfeld (bitte den Text anpassen)"
                ' Rows step down by 25 from OPosY=35 (35, 60, 85), each OHeig=24. The last row
                ' ends at 85+24=109, inside RecH=116. The postcode and place row is the bold one.
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=16;OPosY=35;OWidt=240;OHeig=24;" &
                              "FName=Arial;FAlig=0;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;" &
                              "Conte=" & KEYFIELDNAMES(KF_NAC)
                GetNormListe = GetNormListe & vbCrLf & "FVar;OPosX=96;OPosY=35;OWidt=240;OHeig=24;" &
                              "FName=Arial;FAlig=0;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;" &
                              "Conte=" & KEYFIELDNAMES(KF_VOR)
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=16;OPosY=60;OWidt=240;OHeig=24;" &
                              "FName=Arial;FAlig=0;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;" &
                              "Conte=" & KEYFIELDNAMES(KF_STR)
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=16;OPosY=85;OWidt=87;OHeig=24;" &
                              "FName=Arial;FAlig=0;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;" &
                              "Conte=" & KEYFIELDNAMES(KF_PLZ)
                GetNormListe = GetNormListe & vbCrLf & "FVar;OPosX=96;OPosY=85;OWidt=240;OHeig=24;" &
                              "FName=Arial;FAlig=0;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;" &
                              "Conte=" & KEYFIELDNAMES(KF_ORT)
                ' Both label layouts end with a bare [Blatt] marker instead of calling
                ' MitgliederBlatt, so no entries follow it.
                GetNormListe = GetNormListe & vbCrLf & "[Blatt]"

            Case "Adressen4"
                GetNormListe = MitgliederDaten()
                ' Four-across labels. The rows are the same as in Adressen3, but entries start at
                ' x=8 and are narrower (surname 121, street 204, postcode 67 instead of 240, 240
                ' and 87). The sender text differs slightly.
                GetNormListe = GetNormListe & vbCrLf & "Landscape=False;Top=0;Bottom=0;Left=0;Right=0;Kopf=0;RecH=116;Fuss=0;Spal=4;Rahm=0;Tren=0"
                GetNormListe = GetNormListe & vbCrLf & "[Liste]"

                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=8;OPosY=10;OWidt=300;OHeig=23;" &
                              "FName=Arial;FAlig=0;FSize=9;FBold=False;FItal=False;FLine=True;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;" &
                              "Conte=Absenderfeld (bitte anpassen)"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=8;OPosY=35;OWidt=121;OHeig=25;" &
                              "FName=Arial;FAlig=0;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;" &
                              "Conte=" & KEYFIELDNAMES(KF_NAC)
                ' The first name starts at x=48, inside the surname box from 8 to 129, and the
                ' place entry at 48 overlaps the 8 to 75 postcode box in the same way.
                GetNormListe = GetNormListe & vbCrLf & "FVar;OPosX=48;OPosY=35;OWidt=160;OHeig=25;" &
                              "FName=Arial;FAlig=0;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;" &
                              "Conte=" & KEYFIELDNAMES(KF_VOR)
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=8;OPosY=60;OWidt=204;OHeig=25;" &
                              "FName=Arial;FAlig=0;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;" &
                              "Conte=" & KEYFIELDNAMES(KF_STR)
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=8;OPosY=85;OWidt=67;OHeig=25;" &
                              "FName=Arial;FAlig=0;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;" &
                              "Conte=" & KEYFIELDNAMES(KF_PLZ)
                GetNormListe = GetNormListe & vbCrLf & "FVar;OPosX=48;OPosY=85;OWidt=152;OHeig=25;" &
                              "FName=Arial;FAlig=0;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;" &
                              "Conte=" & KEYFIELDNAMES(KF_ORT)
                GetNormListe = GetNormListe & vbCrLf & "[Blatt]"

            Case "Ausweis2"
                ' Card layout with Spal=2. Each card has a fixed heading, name and address rows,
                ' and MNr used twice at the right. All margins are 0, while Fuss=7 and Tren=1.
                GetNormListe = MitgliederDaten()
                GetNormListe = GetNormListe & vbCrLf & "Landscape = False;Top=0;Bottom=0;Left=0;Right=0;Kopf=0;RecH=152;Fuss=7;Spal=2;Rahm=0;Tren=1"
                GetNormListe = GetNormListe & vbCrLf & "[Liste]"
                ' The heading is literal text in the layout, not data. It uses its own font, FAlig
                ' value and FColr, unlike every other entry of the card.
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=20;OPosY=6;OWidt=194;OHeig=35;" &
                              "FName=Comic Sans MS;FAlig=1;FSize=14,25;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-65536;PWidt=0;PColr=0;" &
                              "Conte=Mein Lieblingsverein"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=20;OPosY=57;OWidt=224;OHeig=24;" &
                              "FName=Arial;FAlig=0;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;" &
                              "Conte=" & KEYFIELDNAMES(KF_NAC)
                GetNormListe = GetNormListe & vbCrLf & "FVar;OPosX=90;OPosY=57;OWidt=173;OHeig=24;" &
                              "FName=Arial;FAlig=0;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;" &
                              "Conte=" & KEYFIELDNAMES(KF_VOR)
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=20;OPosY=87;OWidt=240;OHeig=24;" &
                              "FName=Arial;FAlig=0;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;" &
                              "Conte=" & KEYFIELDNAMES(KF_STR)
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=20;OPosY=117;OWidt=87;OHeig=24;" &
                              "FName=Arial;FAlig=0;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;" &
                              "Conte=" & KEYFIELDNAMES(KF_PLZ)
                GetNormListe = GetNormListe & vbCrLf & "FVar;OPosX=100;OPosY=117;OWidt=172;OHeig=24;" &
                              "FName=Arial;FAlig=0;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;" &
                              "Conte=" & KEYFIELDNAMES(KF_ORT)
                ' MNr appears both as this FFix entry at the top right and as the Conte of the
                ' BiQD entry below it, so both entries are driven by the same column.
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=330;OPosY=11;OWidt=50;OHeig=30;" &
                              "FName=Arial;FAlig=3;FSize=14,25;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;" &
                              "Conte=MNr"
                ' The BiQD box is 100 by 100 starting at OPosY=50, so it ends at 150, inside
                ' RecH=152. It has PWidt=2.
                GetNormListe = GetNormListe & vbCrLf & "BiQD;OPosX=310;OPosY=50;OWidt=100;OHeig=100;" &
                              "FName=Arial;FAlig=0;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=2;PColr=-16777216;" &
                              "Conte=MNr"
                GetNormListe = GetNormListe & vbCrLf & "[Blatt]"
            Case "Ausweis3"
                ' Spal=3 variant of Ausweis2. Entries start at x=8 and the address entries are
                ' narrower. The BiQD box is 104 square at x=176 with PWidt=0.
                GetNormListe = MitgliederDaten()
                GetNormListe = GetNormListe & vbCrLf & "Landscape = False;Top=0;Bottom=0;Left=0;Right=0;Kopf=0;RecH=152;Fuss=7;Spal=3;Rahm=0;Tren=1"
                GetNormListe = GetNormListe & vbCrLf & "[Liste]"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=8;OPosY=6;OWidt=194;OHeig=35;" &
                              "FName=Comic Sans MS;FAlig=1;FSize=14,25;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-65536;PWidt=0;PColr=0;" &
                              "Conte=Mein Lieblingsverein"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=8;OPosY=57;OWidt=112;OHeig=24;" &
                              "FName=Arial;FAlig=0;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;" &
                              "Conte=" & KEYFIELDNAMES(KF_NAC)
                GetNormListe = GetNormListe & vbCrLf & "FVar;OPosX=32;OPosY=57;OWidt=146;OHeig=24;" &
                              "FName=Arial;FAlig=0;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;" &
                              "Conte=" & KEYFIELDNAMES(KF_VOR)
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=8;OPosY=89;OWidt=168;OHeig=24;" &
                              "FName=Arial;FAlig=0;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;" &
                              "Conte=" & KEYFIELDNAMES(KF_STR)
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=8;OPosY=121;OWidt=87;OHeig=24;" &
                              "FName=Arial;FAlig=0;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;" &
                              "Conte=" & KEYFIELDNAMES(KF_PLZ)
                GetNormListe = GetNormListe & vbCrLf & "FVar;OPosX=48;OPosY=121;OWidt=130;OHeig=24;" &
                              "FName=Arial;FAlig=0;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;" &
                              "Conte=" & KEYFIELDNAMES(KF_ORT)
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=216;OPosY=11;OWidt=50;OHeig=30;" &
                              "FName=Arial;FAlig=3;FSize=14,25;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;" &
                              "Conte=MNr"
                ' 48+104=152, so this box ends exactly at the RecH of 152.
                GetNormListe = GetNormListe & vbCrLf & "BiQD;OPosX=176;OPosY=48;OWidt=104;OHeig=104;" &
                              "FName=Arial;FAlig=0;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=-16777216;" &
                              "Conte=MNr"
                GetNormListe = GetNormListe & vbCrLf & "[Blatt]"
            Case "Beiträge1"
                'für Beiträge allgemein
                GetNormListe = MitgliederDaten()
                ' Contribution list with full address. The last two entries take column names
                ' formed at run time by appending KEYBTG and KEYKTO to the prefix Beitrag.
                GetNormListe = GetNormListe & vbCrLf & "Landscape=False;Top=39;Bottom=39;Left=118;Right=39;Kopf=80;RecH=31;Fuss=49;Spal=1;Rahm=2;Tren=1"
                GetNormListe = GetNormListe & vbCrLf & "[Liste]"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=8;OPosY=4;OWidt=107;OHeig=21;FName=Arial;FAlig=0;FSize=10;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_NAC)
                GetNormListe = GetNormListe & vbCrLf & "FVar;OPosX=88;OPosY=4;OWidt=80;OHeig=21;FName=Arial;FAlig=0;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_VOR)
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=176;OPosY=4;OWidt=125;OHeig=21;FName=Arial;FAlig=0;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_STR)
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=304;OPosY=4;OWidt=53;OHeig=21;FName=Arial;FAlig=0;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_PLZ)
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=360;OPosY=4;OWidt=123;OHeig=21;FName=Arial;FAlig=0;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_ORT)
                ' Both Beitrag entries use FAlig=4, the value this function also gives the
                ' amount-like columns Betrag, Summe, Differenz and Plan in the cash book and
                ' budget layouts.
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=480;OPosY=4;OWidt=80;OHeig=21;FName=Arial;FAlig=4;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Beitrag" & KEYBTG
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=560;OPosY=4;OWidt=80;OHeig=21;FName=Arial;FAlig=4;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Beitrag" & KEYKTO
                GetNormListe = GetNormListe & MitgliederBlatt("Mitgliedsbeiträge")

            Case "Beiträge2"
                GetNormListe = MitgliederDaten()
                ' Spal=2 variant of Beiträge1 without the address entries. The two Beitrag entries
                ' move to x=176 and x=256.
                GetNormListe = GetNormListe & vbCrLf & "Landscape=False;Top=39;Bottom=39;Left=118;Right=39;Kopf=80;RecH=31;Fuss=49;Spal=2;Rahm=2;Tren=1"
                GetNormListe = GetNormListe & vbCrLf & "[Liste]"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=8;OPosY=4;OWidt=107;OHeig=21;FName=Arial;FAlig=0;FSize=9,75;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_NAC)
                GetNormListe = GetNormListe & vbCrLf & "FVar;OPosX=88;OPosY=4;OWidt=80;OHeig=21;FName=Arial;FAlig=0;FSize=9,75;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_VOR)
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=176;OPosY=4;OWidt=77;OHeig=21;FName=Arial;FAlig=4;FSize=9,75;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Beitrag" & KEYBTG
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=256;OPosY=4;OWidt=77;OHeig=21;FName=Arial;FAlig=4;FSize=9,75;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Beitrag" & KEYKTO
                GetNormListe = GetNormListe & MitgliederBlatt("Beitragsübersicht")
            Case "Beiträge3"
                GetNormListe = MitgliederDaten()
                ' Spal=3 variant with smaller side margins (Left=60, Right=30) and RecH=25. Here
                ' the first name is FFix, not FVar, and starts at x=70, exactly where the 70-wide
                ' surname box ends.
                GetNormListe = GetNormListe & vbCrLf & "Landscape=False;Top=39;Bottom=39;Left=60;Right=30;Kopf=80;RecH=25;Fuss=40;Spal=3;Rahm=2;Tren=1"
                GetNormListe = GetNormListe & vbCrLf & "[Liste]"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=0;OPosY=2;OWidt=70;OHeig=23;FName=Arial;FAlig=0;FSize=9;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_NAC)
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=70;OPosY=2;OWidt=30;OHeig=23;FName=Arial;FAlig=0;FSize=9;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_VOR)
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=100;OPosY=2;OWidt=70;OHeig=23;FName=Arial;FAlig=4;FSize=9;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Beitrag" & KEYBTG
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=170;OPosY=2;OWidt=70;OHeig=23;FName=Arial;FAlig=4;FSize=9;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Beitrag" & KEYKTO
                GetNormListe = GetNormListe & MitgliederBlatt("Beitragsübersicht")
            Case "Beiträge4"
                GetNormListe = MitgliederDaten()
                ' Spal=4 variant with font size 8, Rahm=0 and Tren=0. Instead of calling
                ' MitgliederBlatt, it writes its own [Blatt] section with a title and a footer.
                GetNormListe = GetNormListe & vbCrLf & "Landscape=False;Top=39;Bottom=39;Left=35;Right=20;Kopf=50;RecH=21;Fuss=50;Spal=4;Rahm=0;Tren=0"
                GetNormListe = GetNormListe & vbCrLf & "[Liste]"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=0;OPosY=0;OWidt=50;OHeig=20;FName=Arial;FAlig=0;FSize=8;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_NAC)
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=50;OPosY=0;OWidt=30;OHeig=20;FName=Arial;FAlig=0;FSize=8;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_VOR)
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=75;OPosY=0;OWidt=55;OHeig=20;FName=Arial;FAlig=4;FSize=8;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Beitrag" & KEYBTG
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=130;OPosY=0;OWidt=60;OHeig=20;FName=Arial;FAlig=4;FSize=8;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Beitrag" & KEYKTO
                GetNormListe = GetNormListe & vbCrLf & "[Blatt]"
                ' The [Blatt] entries use brace placeholders instead of column names: {Datum } in
                ' the title, and {Zeilen} and {Seite}/{Seiten} in the two footer entries at
                ' OPosY=1064.
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=200;OPosY=11;OWidt=300;OHeig=30;FName=Arial;FAlig=1;FSize=14,25;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Mitgliedsbeiträge Stand: {Datum }"

                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=12;OPosY=1064;OWidt=262;OHeig=25;FName=Arial;FAlig=1;FSize=11;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Anzahl der Mitglieder:{Zeilen}"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=616;OPosY=1064;OWidt=184;OHeig=25;FName=Arial;FAlig=1;FSize=11,25;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Seite: {Seite}/{Seiten}"

            Case "Einspaltig", "Zweispaltig"
                ' These are the only two layouts built from the database schema rather than from
                ' fixed entries. A Select * on Mitglieder is opened only to read how many columns
                ' there are and what they are called. One label/value pair is then written per
                ' column.
                Dim LocRecordSet As New ADODB.Recordset
                Dim MyH As Int16
                Dim FontH As Int16
                Dim nOfCol As Int16

                ' MyH is divided by nOfCol with integer division. The result is each entry's width
                ' and the value entry's x: 374\1=374 for Einspaltig and 374\2=187 for Zweispaltig.
                MyH = 374
                ' Einspaltig uses FontH 12 and nOfCol 1; Zweispaltig, the only other label
                ' reaching this branch, uses FontH 9 and nOfCol 2. FontH serves as the font size
                ' and, doubled, as the row pitch.
                If LName = "Einspaltig" Then
                    FontH = 12
                    nOfCol = 1
                Else
                    FontH = 9
                    nOfCol = 2
                End If


                ' The recordset is opened on the shared GloADOConn only for its Fields collection.
                ' It stays open until every field name has been read, and is closed at the end of
                ' this branch.
                DBOpenADODBRecordSet(True, GloADOConn, LocRecordSet, "Select * from Mitglieder", False)


                ' i is the column count of Mitglieder. With zero columns, the loop below writes no
                ' entries and RecH becomes 0.
                i = LocRecordSet.Fields.Count

                ' This branch writes its own [Daten] and [PSetup] markers. The rows come from
                ' GetMGSelectedQuery(1, True, "Mitglieder"), while every Conte below is a
                ' Mitglieder column name taken from the unfiltered Select *.
                GetNormListe = "[Daten]"
                GetNormListe = GetNormListe & vbCrLf & GetMGSelectedQuery(1, True, "Mitglieder")

                GetNormListe = GetNormListe & vbCrLf & "[PSetup]"
                GetNormListe = GetNormListe & vbCrLf & "Landscape=False;Top=40;Bottom=40;Left=40;Right=40;Kopf=40;"
                ' RecH is i*FontH*2, one row pitch per column. For example, 20 columns give 480 at
                ' FontH 12 and 360 at FontH 9. Str puts a leading space before non-negative
                ' numbers, so the text reads "RecH= 480" and "Spal= 1".
                GetNormListe = GetNormListe & "RecH=" & Str(i * FontH * 2) _
                            & ";Fuss=0;Spal=" & Str(nOfCol) & ";Rahm=0;Tren=1"
                GetNormListe = GetNormListe & vbCrLf & "[Liste]"

                ' For each column ordinal j, the loop writes a Text label and an FFix value on the
                ' same row at OPosY=j*FontH*2. Column 3, for example, lands at y=72 with FontH 12
                ' and at y=54 with FontH 9. i*FontH is computed in Int16, which overflows only
                ' past 32767.
                For j = 0 To i - 1
                    GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=0;OPosY=" & Str(j * FontH * 2)
                    ' OHeig stays 24 for both font sizes. That equals the row pitch of 24 at FontH
                    ' 12 and exceeds the pitch of 18 at FontH 9 by 6.
                    GetNormListe = GetNormListe & ";OWidt=" & Str(MyH \ nOfCol) & ";OHeig=24;" & "FName=Arial;FAlig=0;FSize=" & Str(FontH) & ";FBold="
                    ' j is the zero-based column ordinal in "Select * from Mitglieder", so
                    ' GloKeyF(KF_NAC) and GloKeyF(KF_ORT) are matched as ordinals in that table's column
                    ' order. Only those two rows print bold, in both the label and the value
                    ' entry.
                    If j = GloKeyF(KF_NAC) Or j = GloKeyF(KF_ORT) Then
                        GetNormListe = GetNormListe & "True"
                    Else
                        GetNormListe = GetNormListe & "False"
                    End If
                    GetNormListe = GetNormListe & ";FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0"
                    ' The label is a Text entry whose Conte is the column name itself; elsewhere,
                    ' Text entries carry fixed wording such as Tel:. The FFix entry written next
                    ' uses the same name as its Conte.
                    GetNormListe = GetNormListe & ";Conte=" & LocRecordSet.Fields(j).Name
                    ' The value entry starts at x=MyH\nOfCol, where the label's width ends: 374
                    ' for one column, 187 for two.
                    GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=" & Str(MyH \ nOfCol) & ";OPosY=" & Str(j * FontH * 2)
                    GetNormListe = GetNormListe & ";OWidt=" & Str(MyH \ nOfCol) & ";OHeig=24;" & "FName=Arial;FAlig=0;FSize=" & Str(FontH) & ";FBold="
                    If j = GloKeyF(KF_NAC) Or j = GloKeyF(KF_ORT) Then
                        GetNormListe = GetNormListe & "True"
                    Else
                        GetNormListe = GetNormListe & "False"
                    End If
                    GetNormListe = GetNormListe & ";FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0"
                    GetNormListe = GetNormListe & ";Conte=" & LocRecordSet.Fields(j).Name
                Next

                ' The page section holds only a title with {Datum} and the page number {Seite}.
                ' Unlike the cash book footer, it has no {Seiten} total.
                GetNormListe = GetNormListe & vbCrLf & "[Blatt]"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=16;OPosY=-1;OWidt=320;OHeig=31;" & "FName=Arial;FAlig=0;FSize=15,75;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0"
                GetNormListe = GetNormListe & ";Conte=Alle Datenfelder, Stand:{Datum}"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=624;OPosY=2;OWidt=129;OHeig=31;" & "FName=Arial;FAlig=0;FSize=15,75;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0"
                GetNormListe = GetNormListe & ";Conte=Seite:{Seite}"
                ' All field names have already been copied into the returned string, so nothing
                ' below needs the recordset.
                LocRecordSet.Close()

            Case "Kassenbuch"
                ' The cash book query comes from GetKBSelectedQuery(1, True). Every Conte below
                ' except KEYFIELDNAMES(KF_VER) is a literal column name that the query must return.
                GetNormListe = "[Daten]"
                GetNormListe = GetNormListe & vbCrLf & GetKBSelectedQuery(1, True)

                GetNormListe = GetNormListe & vbCrLf & "[PSetup]"
                ' Rahm=1 here, where the member lists use 2, and Left=80, where the member lists
                ' use 118.
                GetNormListe = GetNormListe & vbCrLf & "Landscape=False;Top=40;Bottom=40;Left=80;Right=40;Kopf=80;RecH=29;Fuss=55;Spal=1;Rahm=1;Tren=1"
                GetNormListe = GetNormListe & vbCrLf & "[Liste]"
                ' The entries are not written in horizontal order. Sorted by OPosX they run: Datum
                ' 0, Position 84, KF_VER 204, MNr 336, Betrag 396, FSum 480, Konto 568,
                ' Auszugsnummer 656.
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=0;OPosY=4;OWidt=79;OHeig=21;FName=Arial;FAlig=0;FSize=9,75;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Datum"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=568;OPosY=4;OWidt=76;OHeig=21;FName=Arial;FAlig=0;FSize=9,75;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Konto"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=204;OPosY=4;OWidt=126;OHeig=21;FName=Arial;FAlig=0;FSize=9,75;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_VER)
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=396;OPosY=4;OWidt=82;OHeig=21;FName=Arial;FAlig=4;FSize=9,75;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Betrag"
                ' Betrag is referenced three times: as the FFix entry just before this one, as
                ' this FSum entry at x=480 beside it, and as a second FSum in the footer at
                ' OPosY=1055. The Summe heading at x=488 sits over this entry.
                GetNormListe = GetNormListe & vbCrLf & "FSum;OPosX=480;OPosY=4;OWidt=81;OHeig=21;FName=Arial;FAlig=4;FSize=9,75;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Betrag"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=84;OPosY=4;OWidt=113;OHeig=21;FName=Arial;FAlig=0;FSize=9,75;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Position"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=336;OPosY=4;OWidt=51;OHeig=21;FName=Arial;FAlig=3;FSize=9,75;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=MNr"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=656;OPosY=4;OWidt=51;OHeig=21;FName=Arial;FAlig=3;FSize=9,75;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Auszugsnummer"
                GetNormListe = GetNormListe & vbCrLf & "[Blatt]"
                ' The RaRe title box spans x=0 to 712 with PWidt=2. That covers the list entries,
                ' the rightmost of which ends at 656+51=707.
                GetNormListe = GetNormListe & vbCrLf & "RaRe;OPosX=0;OPosY=0;OWidt=712;OHeig=32;FName=Arial;FAlig=1;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=2;PColr=-16777216;Conte=Muster für ein Kassenbuch"

                ' The column headings are bold Text entries at OPosY=40, each near its list entry.
                ' Auszug heads the Auszugsnummer column, and Summe heads the FSum column.
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=0;OPosY=40;OWidt=59;OHeig=25;FName=Arial;FAlig=0;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Datum"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=568;OPosY=40;OWidt=55;OHeig=25;FName=Arial;FAlig=0;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Konto"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=160;OPosY=40;OWidt=164;OHeig=25;FName=Arial;FAlig=0;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_VER)
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=416;OPosY=40;OWidt=60;OHeig=25;FName=Arial;FAlig=2;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Betrag"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=488;OPosY=40;OWidt=67;OHeig=25;FName=Arial;FAlig=1;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Summe"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=80;OPosY=40;OWidt=73;OHeig=25;FName=Arial;FAlig=0;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Position"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=336;OPosY=40;OWidt=70;OHeig=25;FName=Arial;FAlig=0;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=MNr"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=640;OPosY=40;OWidt=67;OHeig=25;FName=Arial;FAlig=2;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Auszug"

                ' The footer row at OPosY=1055 to 1056 combines {Datum}, the {Zeilen} count, the
                ' footer FSum of Betrag, and {Seite}/{Seiten}.
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=5;OPosY=1056;OWidt=129;OHeig=25;FName=Arial;FAlig=1;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Stand: {Datum}  "
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=180;OPosY=1056;OWidt=240;OHeig=25;FName=Arial;FAlig=1;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Anzahl der Buchungen:{Zeilen}"
                GetNormListe = GetNormListe & vbCrLf & "FSum;OPosX=470;OPosY=1055;OWidt=100;OHeig=26;FName=Arial;FAlig=4;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Betrag"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=610;OPosY=1056;OWidt=161;OHeig=25;FName=Arial;FAlig=0;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Seite {Seite}/{Seiten}"

            Case "Haushalt"
                GetNormListe = "[Daten]"
                ' The data source is the fixed statement SELECT * FROM HaushaltsplanExport. The
                ' Conte names Position, Anzahl, Summe, Differenz, Plan and Plan+1 are literal and
                ' refer to columns of that source.
                GetNormListe = GetNormListe & vbCrLf & "SELECT * FROM HaushaltsplanExport"

                GetNormListe = GetNormListe & vbCrLf & "[PSetup]"
                GetNormListe = GetNormListe & vbCrLf & "Landscape=False;Top=40;Bottom=30;Left=100;Right=60;Kopf=90;RecH=38;Fuss=40;Spal=1;Rahm=1;Tren=1"
                GetNormListe = GetNormListe & vbCrLf & "[Liste]"
                ' From Summe on, the boxes step right by 110 with width 110 (x=210, 320, 430,
                ' 540), so each box ends where the next one begins.
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=5;OPosY=9;OWidt=150;OHeig=24;FName=Arial;FAlig=0;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Position"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=150;OPosY=9;OWidt=60;OHeig=24;FName=Arial;FAlig=2;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Anzahl"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=210;OPosY=9;OWidt=110;OHeig=24;FName=Arial;FAlig=4;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Summe"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=320;OPosY=9;OWidt=110;OHeig=24;FName=Arial;FAlig=4;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Differenz"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=430;OPosY=9;OWidt=110;OHeig=24;FName=Arial;FAlig=4;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Plan"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=540;OPosY=9;OWidt=110;OHeig=24;FName=Arial;FAlig=4;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Plan+1"
                GetNormListe = GetNormListe & vbCrLf & "[Blatt]"

                ' The bold headings at y=60 step by 110 from x=205, so from Summe on each heading
                ' starts 5 units left of its list box.
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=5;OPosY=60;OWidt=130;OHeig=25;FName=Arial;FAlig=0;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Position"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=145;OPosY=60;OWidt=80;OHeig=25;FName=Arial;FAlig=2;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Anzahl"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=205;OPosY=60;OWidt=100;OHeig=25;FName=Arial;FAlig=4;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Summe"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=315;OPosY=60;OWidt=100;OHeig=25;FName=Arial;FAlig=4;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Differenz"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=425;OPosY=60;OWidt=100;OHeig=25;FName=Arial;FAlig=4;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Plan"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=535;OPosY=60;OWidt=100;OHeig=25;FName=Arial;FAlig=4;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Plan+1"

                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=20;OPosY=1065;OWidt=200;OHeig=25;FName=Arial;FAlig=0;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Stand: {Datum }"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=550;OPosY=1065;OWidt=161;OHeig=25;FName=Arial;FAlig=0;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Seite {Seite}/{Seiten}"

                ' The RaRe title box is 670 wide and carries the fixed title text with PWidt=2.
                GetNormListe = GetNormListe & vbCrLf & "RaRe;OPosX=0;OPosY=0;OWidt=670;OHeig=32;FName=Arial;FAlig=1;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=2;PColr=-16777216;Conte=Muster für einen Haushaltsplan"
            Case "Konten"
                GetNormListe = "[Daten]"
                ' The data source is the fixed statement SELECT * FROM KontenplanExport. This
                ' settings line also carries Width=826 and Height=1169, which MGV and MGVO repeat;
                ' the Abrechnung layouts use 850 by 1100 instead.
                GetNormListe = GetNormListe & vbCrLf & "SELECT * FROM KontenplanExport"

                GetNormListe = GetNormListe & vbCrLf & "[PSetup]"
                GetNormListe = GetNormListe & vbCrLf & "Landscape=False;Width=826;Height=1169;Top=40;Bottom=40;Left=120;Right=60;Kopf=90;RecH=40;Fuss=40;Spal=1;Rahm=1;Tren=1"
                GetNormListe = GetNormListe & vbCrLf & "[Liste]"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=5;OPosY=9;OWidt=172;OHeig=24;FName=Arial;FAlig=0;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Konto"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=176;OPosY=9;OWidt=61;OHeig=24;FName=Arial;FAlig=0;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Anzahl"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=240;OPosY=9;OWidt=124;OHeig=24;FName=Arial;FAlig=4;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Summe"
                ' The last two columns take their names from KEYFIELDNAMES(KF_BLZ) and then (8), and
                ' the [Blatt] headings use the same two indices in the same order.
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=390;OPosY=7;OWidt=117;OHeig=26;FName=Arial;FAlig=2;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_BLZ)
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=520;OPosY=7;OWidt=115;OHeig=26;FName=Arial;FAlig=2;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_KON)
                GetNormListe = GetNormListe & vbCrLf & "[Blatt]"

                ' The headings again sit at OPosY=60 in bold. The Summe heading uses FAlig=1 at
                ' x=295, while its list box starts at 240.
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=5;OPosY=60;OWidt=151;OHeig=25;FName=Arial;FAlig=0;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Konto"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=150;OPosY=60;OWidt=62;OHeig=25;FName=Arial;FAlig=0;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Anzahl"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=295;OPosY=60;OWidt=100;OHeig=25;FName=Arial;FAlig=1;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Summe"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=405;OPosY=60;OWidt=120;OHeig=25;FName=Arial;FAlig=0;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_BLZ)
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=530;OPosY=60;OWidt=120;OHeig=25;FName=Arial;FAlig=1;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_KON)

                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=20;OPosY=1055;OWidt=200;OHeig=25;FName=Arial;FAlig=0;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Stand: {Datum }"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=545;OPosY=1055;OWidt=161;OHeig=25;FName=Arial;FAlig=0;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Seite {Seite}/{Seiten}"

                ' The RaRe title box is 650 wide, with PWidt=2 as in the other ledger layouts.
                GetNormListe = GetNormListe & vbCrLf & "RaRe;OPosX=0;OPosY=0;OWidt=650;OHeig=32;FName=Arial;FAlig=1;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=2;PColr=-16777216;Conte=Muster für die Konten"
            Case "Abrechnung"
                GetNormListe = "[Daten]"
                ' Meter billing. GetQueryZähler gets an empty suffix here and + or ++ in the
                ' branch below. Each record spans four rows at y=8, 34, 58 and 82, and RecH=111
                ' covers the last row's end at 82+23=105.
                GetNormListe = GetNormListe & vbCrLf & GetQueryZähler("")

                GetNormListe = GetNormListe & vbCrLf & "[PSetup]"
                GetNormListe = GetNormListe & vbCrLf & "Landscape=False;Width=850;Height=1100;Top=31;Bottom=0;Left=98;Right=20;Kopf=39;RecH=111;Fuss=23;Spal=1;Rahm=0;Tren=1"
                GetNormListe = GetNormListe & vbCrLf & "[Liste]"

                ' Labels are Text entries and values are FFix entries. Apart from the name pair,
                ' every value column is a literal name (PreisProTag, DatumAlt, StandAlt,
                ' PreisProEinheit, Zählername, DatumNeu, StandNeu, Steuer, Tage, Verbrauch,
                ' Kosten), referring to columns of the query returned by GetQueryZähler.
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=16;OPosY=8;OWidt=141;OHeig=25;FName=Arial;FAlig=0;FSize=11,25;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_NAC)
                GetNormListe = GetNormListe & vbCrLf & "FVar;OPosX=120;OPosY=8;OWidt=122;OHeig=25;FName=Arial;FAlig=0;FSize=11,25;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_VOR)
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=290;OPosY=8;OWidt=51;OHeig=23;FName=Arial;FAlig=1;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Datum:"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=400;OPosY=8;OWidt=79;OHeig=23;FName=Arial;FAlig=1;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Zählerstand"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=510;OPosY=8;OWidt=70;OHeig=23;FName=Arial;FAlig=1;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Preis/Tag:"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=610;OPosY=8;OWidt=96;OHeig=23;FName=Arial;FAlig=4;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=PreisProTag"

                ' Old readings go on the y=34 row and new readings on the y=58 row.
                ' DatumAlt/DatumNeu share x=288, and StandAlt/StandNeu share x=400, so the pairs
                ' line up vertically.
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=208;OPosY=34;OWidt=25;OHeig=23;FName=Arial;FAlig=1;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=alt:"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=288;OPosY=34;OWidt=82;OHeig=23;FName=Arial;FAlig=3;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=DatumAlt"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=400;OPosY=34;OWidt=81;OHeig=23;FName=Arial;FAlig=2;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=StandAlt"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=512;OPosY=34;OWidt=88;OHeig=23;FName=Arial;FAlig=1;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Preis/Einheit:"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=608;OPosY=34;OWidt=99;OHeig=23;FName=Arial;FAlig=4;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=PreisProEinheit"

                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=24;OPosY=58;OWidt=50;OHeig=23;FName=Arial;FAlig=1;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Zähler:"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=88;OPosY=58;OWidt=82;OHeig=23;FName=Arial;FAlig=0;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Zählername"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=208;OPosY=58;OWidt=34;OHeig=23;FName=Arial;FAlig=1;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=neu:"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=288;OPosY=58;OWidt=84;OHeig=23;FName=Arial;FAlig=3;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=DatumNeu"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=400;OPosY=58;OWidt=81;OHeig=23;FName=Arial;FAlig=2;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=StandNeu"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=512;OPosY=58;OWidt=51;OHeig=23;FName=Arial;FAlig=1;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Steuer:"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=608;OPosY=58;OWidt=100;OHeig=23;FName=Arial;FAlig=2;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Steuer"

                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=208;OPosY=82;OWidt=66;OHeig=23;FName=Arial;FAlig=1;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Differenz:"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=304;OPosY=82;OWidt=59;OHeig=23;FName=Arial;FAlig=2;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Tage"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=416;OPosY=82;OWidt=64;OHeig=23;FName=Arial;FAlig=2;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Verbrauch"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=512;OPosY=82;OWidt=99;OHeig=23;FName=Arial;FAlig=1;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Gesamtkosten:"
                ' Kosten is the only bold value of the record and uses FSize=9,75, while the other
                ' values use 10.
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=616;OPosY=82;OWidt=93;OHeig=23;FName=Arial;FAlig=4;FSize=9,75;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Kosten"

                GetNormListe = GetNormListe & vbCrLf & "[Blatt]"
                ' The page section shows only the billing date {Datum } and the page number
                ' {Seite}.
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=224;OPosY=7;OWidt=222;OHeig=26;FName=Arial;FAlig=1;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Abrechnung vom: {Datum }"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=608;OPosY=7;OWidt=109;OHeig=26;FName=Arial;FAlig=1;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Seite: {Seite}"


            Case "Abrechnung+", "Abrechnung++"
                GetNormListe = "[Daten]"
                ' Mid(LName, 11) takes the characters after the ten-letter prefix Abrechnung:
                ' Abrechnung+ gives + and Abrechnung++ gives ++. This mirrors the empty string the
                ' plain Abrechnung branch passes.
                GetNormListe = GetNormListe & vbCrLf & GetQueryZähler(Mid(LName, 11))

                GetNormListe = GetNormListe & vbCrLf & "[PSetup]"
                ' The settings are identical to the plain Abrechnung layout, so only the entries
                ' and the query suffix differ.
                GetNormListe = GetNormListe & vbCrLf & "Landscape=False;Width=850;Height=1100;Top=31;Bottom=0;Left=98;Right=20;Kopf=39;RecH=111;Fuss=23;Spal=1;Rahm=0;Tren=1"
                GetNormListe = GetNormListe & vbCrLf & "[Liste]"

                ' The rows are the same as in Abrechnung but shifted right to free the left side
                ' for an address block. The Datum: label moves from x=290 to 354 and the alt:
                ' label from 208 to 300.
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=354;OPosY=8;OWidt=51;OHeig=23;FName=Arial;FAlig=1;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Datum:"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=444;OPosY=8;OWidt=79;OHeig=23;FName=Arial;FAlig=1;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Zählerstand"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=540;OPosY=8;OWidt=70;OHeig=23;FName=Arial;FAlig=1;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Preis/Tag:"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=630;OPosY=8;OWidt=96;OHeig=23;FName=Arial;FAlig=4;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=PreisProTag"

                ' The name moves down to OPosY=20. Straße, Postleitzahl and Ort are added below it
                ' at y=50 and 75 as literal column names, not through KEYFIELDNAMES.
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=18;OPosY=20;OWidt=141;OHeig=23;FName=Arial;FAlig=0;FSize=11,25;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_NAC)
                GetNormListe = GetNormListe & vbCrLf & "FVar;OPosX=120;OPosY=20;OWidt=122;OHeig=23;FName=Arial;FAlig=0;FSize=11,25;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_VOR)

                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=300;OPosY=32;OWidt=25;OHeig=23;FName=Arial;FAlig=1;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=alt:"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=348;OPosY=32;OWidt=82;OHeig=23;FName=Arial;FAlig=3;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=DatumAlt"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=438;OPosY=32;OWidt=81;OHeig=23;FName=Arial;FAlig=2;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=StandAlt"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=630;OPosY=32;OWidt=97;OHeig=23;FName=Arial;FAlig=4;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=PreisProEinheit"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=540;OPosY=32;OWidt=88;OHeig=23;FName=Arial;FAlig=1;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Preis/Einheit:"

                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=18;OPosY=50;OWidt=160;OHeig=23;FName=Arial;FAlig=0;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Straße"
                ' The Zähler: label and the Zählername value now stack at x=216 on the y=56 and
                ' y=80 rows, instead of sitting side by side on one row.
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=216;OPosY=56;OWidt=50;OHeig=23;FName=Arial;FAlig=1;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Zähler:"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=300;OPosY=56;OWidt=34;OHeig=23;FName=Arial;FAlig=1;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=neu:"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=348;OPosY=56;OWidt=82;OHeig=23;FName=Arial;FAlig=3;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=DatumNeu"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=438;OPosY=56;OWidt=81;OHeig=23;FName=Arial;FAlig=2;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=StandNeu"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=540;OPosY=56;OWidt=51;OHeig=23;FName=Arial;FAlig=1;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Steuer:"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=630;OPosY=56;OWidt=97;OHeig=23;FName=Arial;FAlig=2;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Steuer"

                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=18;OPosY=75;OWidt=55;OHeig=23;FName=Arial;FAlig=0;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Postleitzahl"
                ' Ort uses FLine=True and FSize=9,75. It starts at x=60, inside the postcode box
                ' that runs from 18 to 73.
                GetNormListe = GetNormListe & vbCrLf & "FVar;OPosX=60;OPosY=75;OWidt=146;OHeig=23;FName=Arial;FAlig=0;FSize=9,75;FBold=False;FItal=False;FLine=True;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Ort"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=216;OPosY=80;OWidt=82;OHeig=23;FName=Arial;FAlig=0;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Zählername"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=300;OPosY=80;OWidt=66;OHeig=23;FName=Arial;FAlig=1;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Differenz:"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=366;OPosY=80;OWidt=59;OHeig=23;FName=Arial;FAlig=2;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Tage"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=456;OPosY=80;OWidt=64;OHeig=23;FName=Arial;FAlig=2;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Verbrauch"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=540;OPosY=80;OWidt=99;OHeig=23;FName=Arial;FAlig=1;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Gesamtkosten:"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=630;OPosY=80;OWidt=97;OHeig=23;FName=Arial;FAlig=4;FSize=9,75;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Kosten"

                GetNormListe = GetNormListe & vbCrLf & "[Blatt]"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=224;OPosY=7;OWidt=222;OHeig=26;FName=Arial;FAlig=1;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Abrechnung vom: {Datum }"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=608;OPosY=7;OWidt=109;OHeig=26;FName=Arial;FAlig=1;FSize=12;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Seite: {Seite}"

            Case "MGV"
                ' Detailed member sheet, one record per block with RecH=170. Every Conte is a
                ' fixed column name, not a KEYFIELDNAMES lookup, and a picture sits at the right.
                GetNormListe = MitgliederDaten()
                GetNormListe = GetNormListe & vbCrLf & "Landscape = False;Width=826;Height=1169;Top=39;Bottom=39;Left=50;Right=39;Kopf=27;RecH=170;Fuss=25;Spal=1;Rahm=0;Tren=1"

                GetNormListe = GetNormListe & vbCrLf & "[Liste]"
                ' Rows sit at y=2, 22, 40, 62, 82, 102, 122 and 142. The last one ends at
                ' 142+23=165, and the picture at y=4 with height 160 ends at 164, so both stay
                ' inside RecH=170.
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=4;OPosY=2;OWidt=172;OHeig=23;FName=Arial;FAlig=0;FSize=11,25;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Nachname"
                GetNormListe = GetNormListe & vbCrLf & "FVar;OPosX=52;OPosY=2;OWidt=147;OHeig=23;FName=Arial;FAlig=0;FSize=11,25;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Vorname"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=288;OPosY=2;OWidt=104;OHeig=23;FName=Arial;FAlig=0;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Geburtstag"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=390;OPosY=2;OWidt=220;OHeig=23;FName=Arial;FAlig=0;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Straße"

                ' Short Text entries such as W, L:, S: and M: prefix the values. The footer text
                ' in the [Blatt] section lists what the layout assigns to each letter.
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=204;OPosY=2;OWidt=22;OHeig=25;FName=Arial;FAlig=1;FSize=11;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=W"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=224;OPosY=2;OWidt=60;OHeig=25;FName=Arial;FAlig=0;FSize=11;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=MNr"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=4;OPosY=22;OWidt=339;OHeig=23;FName=Arial;FAlig=0;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Titel"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=344;OPosY=22;OWidt=240;OHeig=23;FName=Arial;FAlig=0;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Postleitzahl"
                GetNormListe = GetNormListe & vbCrLf & "FVar;OPosX=416;OPosY=22;OWidt=200;OHeig=23;FName=Arial;FAlig=0;FSize=10;FBold=False;FItal=False;FLine=True;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Ort"

                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=4;OPosY=40;OWidt=339;OHeig=23;FName=Arial;FAlig=0;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Aktivität"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=390;OPosY=40;OWidt=220;OHeig=23;FName=Arial;FAlig=0;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Land"

                ' The left prefixes all sit at x=4 and their values at x=28. Right-hand prefixes
                ' sit at x=280, 308 or 448 depending on the row.
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=4;OPosY=62;OWidt=25;OHeig=23;FName=Arial;FAlig=1;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=L"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=28;OPosY=62;OWidt=250;OHeig=23;FName=Arial;FAlig=0;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Leibbursch"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=280;OPosY=62;OWidt=25;OHeig=23;FName=Arial;FAlig=1;FSize=9,75;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=M:"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=304;OPosY=62;OWidt=145;OHeig=23;FName=Arial;FAlig=0;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Mobil"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=448;OPosY=62;OWidt=25;OHeig=23;FName=Arial;FAlig=1;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=T:"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=472;OPosY=62;OWidt=145;OHeig=23;FName=Arial;FAlig=0;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Telefon"

                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=4;OPosY=82;OWidt=25;OHeig=23;FName=Arial;FAlig=1;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=S:"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=28;OPosY=82;OWidt=289;OHeig=23;FName=Arial;FAlig=0;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Studium"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=448;OPosY=82;OWidt=25;OHeig=23;FName=Arial;FAlig=1;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=X:"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=472;OPosY=82;OWidt=145;OHeig=23;FName=Arial;FAlig=0;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Fax"

                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=4;OPosY=102;OWidt=25;OHeig=23;FName=Arial;FAlig=1;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=U:"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=28;OPosY=102;OWidt=290;OHeig=23;FName=Arial;FAlig=0;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Unternehmen"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=308;OPosY=102;OWidt=25;OHeig=23;FName=Arial;FAlig=1;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=E:"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=333;OPosY=102;OWidt=290;OHeig=23;FName=Arial;FAlig=0;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=E-Mail"

                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=4;OPosY=122;OWidt=25;OHeig=23;FName=Arial;FAlig=1;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=B:"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=28;OPosY=122;OWidt=290;OHeig=23;FName=Arial;FAlig=0;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Berufsbezeichnung"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=308;OPosY=122;OWidt=25;OHeig=23;FName=Arial;FAlig=1;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=P:"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=333;OPosY=122;OWidt=290;OHeig=23;FName=Arial;FAlig=0;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Position"

                ' The picture comes from the literal column Bilddatei here, while the photo lists
                ' take it from KEYFIELDNAMES(KF_BIL).
                GetNormListe = GetNormListe & vbCrLf & "BiRe;OPosX=616;OPosY=4;OWidt=120;OHeig=160;FName=Arial;FAlig=1;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=-16777216;Conte=Bilddatei"

                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=4;OPosY=142;OWidt=25;OHeig=23;FName=Arial;FAlig=1;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=W:"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=28;OPosY=142;OWidt=610;OHeig=23;FName=Arial;FAlig=0;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Website"

                ' The page section has the page number at the top and one footer line at
                ' OPosY=1070 with the letter legend.
                GetNormListe = GetNormListe & vbCrLf & "[Blatt]"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=312;OPosY=2;OWidt=86;OHeig=23;FName=Arial;FAlig=1;FSize=9,75;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Seite:{Seite}"
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=0;OPosY=1070;OWidt=697;OHeig=23;FName=Arial;FAlig=1;FSize=10;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=L=Leibbursch, S=Studium, U=Unternehmen, B=Beruf, P=Position, W=Website, T=Telefon, X=Fax, M=Mobil, E=EMail"
            Case "MGVO"
                GetNormListe = "[Daten]"
                ' Town directory with its own SQL over five Mitglieder columns. It keeps rows
                ' whose Eintritt is on or before REFDATE and whose Austritt is on or after it or
                ' NULL. REFDATE appears as a bare word in this text and is not replaced by this
                ' function.
                GetNormListe = GetNormListe & vbCrLf & "Select LCode, Postleitzahl, Ort, Nachname, Vorname " _
                         & " FROM Mitglieder " _
                         & " WHERE ((Eintritt<=REFDATE) And (Austritt>=REFDATE Or Austritt Is NULL)) " _
                         & " ORDER BY LCode, Postleitzahl, Nachname;"

                GetNormListe = GetNormListe & vbCrLf & "[PSetup]"
                ' Spal=2 with narrow side margins (Left=4, Right=8), RecH=22 and Tren=0.
                GetNormListe = GetNormListe & vbCrLf & "Landscape=False;Width=826;Height=1169;Top=40;Bottom=40;Left=4;Right=8;Kopf=36;RecH=22;Fuss=19;Spal=2;Rahm=0;Tren=0"
                GetNormListe = GetNormListe & vbCrLf & "[Liste]"
                ' LCode and Postleitzahl are bold. Ort is an FVar at x=130 that follows the
                ' postcode box from 56 to 132, and Vorname is an FVar at 300 inside the Nachname
                ' box from 230 to 333.
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=10;OPosY=0;OWidt=51;OHeig=25;FName=Arial;FAlig=0;FSize=11,25;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=LCode"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=56;OPosY=0;OWidt=76;OHeig=25;FName=Arial;FAlig=0;FSize=11,25;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Postleitzahl"
                GetNormListe = GetNormListe & vbCrLf & "FVar;OPosX=130;OPosY=0;OWidt=102;OHeig=25;FName=Arial;FAlig=0;FSize=11,25;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Ort"
                GetNormListe = GetNormListe & vbCrLf & "FFix;OPosX=230;OPosY=0;OWidt=103;OHeig=25;FName=Arial;FAlig=0;FSize=11,25;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Nachname"
                GetNormListe = GetNormListe & vbCrLf & "FVar;OPosX=300;OPosY=0;OWidt=95;OHeig=25;FName=Arial;FAlig=0;FSize=11,25;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Vorname"
                GetNormListe = GetNormListe & vbCrLf & "[Blatt]"
                ' The only page entry is an underlined (FLine=True) bold title; this layout adds
                ' no date or page placeholders.
                GetNormListe = GetNormListe & vbCrLf & "Text;OPosX=264;OPosY=1;OWidt=265;OHeig=25;FName=Arial;FAlig=1;FSize=11,25;FBold=True;FItal=False;FLine=True;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Ortsverzeichnis (sortiert nach PLZ)"

        End Select
    End Function
End Module
