' Opens the database named in GloDBLocalOrServer, which is either a local file or a server
' selection, through the shared ADODB connection GloADOConn, and binds an ADOX catalog to that
' connection for schema changes. For a local writable file it then upgrades the schema in ordered
' steps keyed on the "Version" option, each step writing a higher version so the next step's test
' sees it. It then loads views, key fields, the current section and settings, and enables the
' menus. Any runtime error after the handler is set jumps to DBaseOpen_ERR, which reports the
' error, forgets the path, closes the connection and disables the menus.
Imports System.Drawing.Color
Imports System.Drawing.Printing
Imports System.Net.Mail
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient

Partial Public Class Programm_Start
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Must run after GloDBLocalOrServer is set; on success GloADOConn stays open for the rest of the
  ''' program, and it ends either at DBaseOpen_END, in the error block, or through an early Exit Sub
  ''' that skips both labels.
  ''' </summary>
  Friend Sub DBaseOpen()
    ' #############################################################################
    ' #
    ' #   DB-Datei öffnen
    ' #
    ' #############################################################################

    Const AbspeicherneinAus As Boolean = True

    Dim GloDBServerName(0 To 80) As String
    Dim GloDBDatabase(0 To 80) As String

    Dim sql As String

    ' #############################################################################
    ' #   (Dieser Codeabschnitt muss die ersten Zeilen sein !!!)
    '
    ' #   ComputerName und DB-Dateinamen ermitteln (Datenbank von GloViewsAndQueries(0,1) gewählt)
    GloServerSelected = DBDatabaseOnServer(GloDBLocalOrServer)
    ' #############################################################################
    '
    ' #   Im Quelltext kann die Veränderbarkeit gesperrt werden.
    '
    GloDBFileRO = Not AbspeicherneinAus
    '
    ' #############################################################################

    If GloDBLocalOrServer = "" Then
      ' An empty path means nothing is selected, so the menus are disabled without any message.
      SetMenueEnabled(False)
      GoTo DBaseOpen_END
    End If


    Dim DatumDB As Date

    If GloServerSelected = False Then
      ' Only local files are checked here; a server name cannot be tested with File.Exists.
      If Not System.IO.File.Exists(GloDBLocalOrServer) Then
        MessageBox.Show("Die Datei" & vbNewLine & vbNewLine & GloDBLocalOrServer & vbNewLine & vbNewLine & "existiert nicht.", "Datenbank öffnen", MessageBoxButtons.OK, MessageBoxIcon.Error)
        CloseDBase()
        Exit Sub
      End If

      ' The last write time is read before anything below writes to the file, so Datensicherung
      ' later sees the date of the previous session; for a server DatumDB keeps the default Date
      ' value.
      DatumDB = System.IO.File.GetLastWriteTime(GloDBLocalOrServer)
    End If

    Dim acc As New ADOX.Catalog
    Dim sFileName As String

    ' From here on, every runtime error not covered by a Resume Next block lands in DBaseOpen_ERR.
    On Error GoTo DBaseOpen_ERR

    DBOpenMyADODBConn(GloADOConn, GloDBLocalOrServer)

    ' A failed connect that does not raise leaves the connection closed, so the open ends quietly
    ' with menus disabled.
    If GloADOConn.State = ADODB.ObjectStateEnum.adStateClosed Then
      SetMenueEnabled(False)
      GoTo DBaseOpen_END
    End If

    ' The catalog works on the same connection, so its renames and deletes act on the tables that
    ' the recordsets below read and write.
    acc.ActiveConnection = GloADOConn

    KeyFieldsSet()

    On Error GoTo DBaseOpen_ERR
    ' This is the first write to the database; if it fails, the error block aborts the open.
    OptionPut("ACLRights", TimeString)

    ' With the constant set to True, GloDBFileRO is always False here, so only local files are
    ' upgraded; server databases skip the whole upgrade.
    If GloDBFileRO = False And GloServerSelected = False Then

      On Error GoTo DBaseOpen_ERR
      ' Versions are compared as strings, not numbers. A later-scheme value such as "2.1" is not
      ' greater than "7", so this first chain only runs for old databases that still carry 9.x
      ' versions.
      If OptionGet("Version") > "7" Then
        If OptionGet("Version") < "9.0.0" Then
          Dim Meldung As String
          Meldung = "Die Datenbank wurde mit Programmversion " & OptionGet("Version") & " angelegt."
          Meldung = Meldung & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Eine automatische Anpassung an die aktuelle"
          Meldung = Meldung & Chr(13) & Chr(10) & "Programmversion " & Application.ProductVersion & " ist nicht möglich."
          Meldung = Meldung & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Bitte wenden Sie sich an den Autor."
          ' Versions above "7" but below "9.0.0" cannot be upgraded; after the message the error
          ' block closes the database.
          MessageBox.Show(Meldung, GloDBLocalOrServer, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
          GoTo DBaseOpen_ERR
        End If

        If OptionGet("Version") < "9.0.5" Then
          ' DatenbankUmstellen gates each restructuring step; when it returns False the open ends
          ' at once without passing through either label.
          If DatenbankUmstellen() = False Then Exit Sub
          MitgliederTabelleTo905(True)
          OptionPut("Version", "9.0.5.0")
        End If

        If OptionGet("Version") < "9.0.8.0" Then
          If DatenbankUmstellen() = False Then Exit Sub

          Dim rs2 As ADODB.Recordset
          Dim rs1 As ADODB.Recordset
          rs2 = New ADODB.Recordset
          rs1 = New ADODB.Recordset

          ' The table is rebuilt by renaming the old one, creating a new one from the definition,
          ' and copying rows: new field 0 takes old field 1, new field 1 is set to True, and new
          ' field 2 takes old field 2.
          acc.Tables("Funktionen").Name = "FunktionenOLD"
          DBAddNewTable(acc, "Funktionen", 32)
          DBOpenADODBRecordSet(False, GloADOConn, rs1, "SELECT * FROM Funktionen", False)
          DBOpenADODBRecordSet(False, GloADOConn, rs2, "SELECT * FROM FunktionenOLD", False)
          While rs2.EOF = False
            rs1.AddNew()
            rs1.Fields(0).Value = rs2.Fields(1).Value
            rs1.Fields(1).Value = True
            rs1.Fields(2).Value = rs2.Fields(2).Value
            rs2.MoveNext()
          End While
          rs1.UpdateBatch()
          rs2.Close()
          rs1.Close()
          acc.Tables.Delete("FunktionenOLD")

          OptionPut("Version", "9.1.2.0")
        End If

        If OptionGet("Version") < "9.1.1.0" And OptionGet("Version") >= "9.0.8.0" Then
          If DatenbankUmstellen() = False Then Exit Sub

          Dim rs2 As ADODB.Recordset
          Dim rs1 As ADODB.Recordset
          rs2 = New ADODB.Recordset
          rs1 = New ADODB.Recordset

          acc.Tables("Funktionen").Name = "FunktionenOLD"
          DBAddNewTable(acc, "Funktionen", 32)
          DBOpenADODBRecordSet(False, GloADOConn, rs1, "SELECT * FROM Funktionen", False)
          DBOpenADODBRecordSet(False, GloADOConn, rs2, "SELECT * FROM FunktionenOLD", False)
          While rs2.EOF = False
            rs1.AddNew()
            rs1.Fields(0).Value = rs2.Fields(0).Value
            rs1.Fields(1).Value = True
            rs1.Fields(2).Value = rs2.Fields(1).Value
            rs2.MoveNext()
          End While
          rs1.UpdateBatch()
          acc.Tables.Delete("FunktionenOLD")
          rs2.Close()
          rs1.Close()

          OptionPut("Version", "9.1.2.0")
        End If

        If OptionGet("Version") < "9.1.4.0" Then
          If DatenbankUmstellen() = False Then Exit Sub

          Dim rs As ADODB.Recordset
          rs = New ADODB.Recordset
          DBOpenADODBRecordSet(False, GloADOConn, rs, "SELECT * FROM Mitglieder", False)
          Dim j As Int16
          Dim i As Short
          j = rs.Fields.Count - 1
          For i = 0 To j
            ' Any existing Eintritt or Austritt column is first renamed to its "2" form, so the
            ' two "gültig" columns can take those names without a clash.
            If rs.Fields(i).Name = "Eintritt" Then
              acc.Tables("Mitglieder").Columns("Eintritt").Name = "Eintritt2"
            End If

            If rs.Fields(i).Name = "Austritt" Then
              acc.Tables("Mitglieder").Columns("Austritt").Name = "Austritt2"
            End If
          Next i
          rs.Close()
          acc.Tables("Mitglieder").Columns("gültig von").Name = "Eintritt"
          acc.Tables("Mitglieder").Columns("gültig bis").Name = "Austritt"

          ' Stored queries and lists still refer to the bracketed old column names, so the text is
          ' replaced to match the renamed columns.
          AustauschAbfragen(ViewsAndQueries(""), New String() {"[gültig von]", "[gültig bis]"}, New String() {"Eintritt", "Austritt"})
          AustauschListen(New String() {"[gültig von]", "[gültig bis]"}, New String() {"Eintritt", "Austritt"})

          OptionPut("Version", "9.1.4.0")
        End If

        If OptionGet("Version") < "9.1.7.0" Then
          If DatenbankUmstellen() = False Then Exit Sub
          ' The old log tables may not exist, so errors are ignored until the new table is
          ' created.
          On Error Resume Next
          acc.Tables.Delete("LogbuchIST")
          acc.Tables.Delete("Logbuch")
          DBAddNewTable(acc, "Logbuch", 32)
          OptionPut("Version", "9.1.7.0")
          On Error GoTo DBaseOpen_ERR
        End If

        If OptionGet("Version") < "9.1.9.0" Then
          ' This step adds columns without asking DatenbankUmstellen first.
          Call DBAddFieldToTable(acc, acc.Tables("Einzugsparameter"), "DTAUS", ADOX.DataTypeEnum.adVarWChar, 6, True, False)
          Call DBAddFieldToTable(acc, acc.Tables("Konto"), "Bankleitzahl", ADOX.DataTypeEnum.adVarWChar, 8, True, False)
          Call DBAddFieldToTable(acc, acc.Tables("Konto"), "Kontonummer", ADOX.DataTypeEnum.adVarWChar, 12, True, False)
          OptionPut("Version", "9.1.9.0")
        End If

        If OptionGet("Version") < "9.2.0.0" Then
          If DatenbankUmstellen() = False Then Exit Sub
          DBAddNewTable(acc, "Combotexte", 32)
          OptionPut("Version", "9.2.0.0")
        End If

        If OptionGet("Version") < "9.2.3.0" Then
          On Error Resume Next
          DBAddNewTable(acc, "EMails", 32)
          On Error GoTo DBaseOpen_ERR

          Dim rs As ADODB.Recordset
          rs = New ADODB.Recordset
          DBOpenADODBRecordSet(False, GloADOConn, rs, "SELECT * FROM Optionen", False)
          Do
            ' InStr gives the 1-based position of the two-character prefix; (pos - 1) Mod 2 = 0
            ' only for matches on a pair boundary. A prefix "LZ" at position 1 gives 0 and the row
            ' is deleted; "ZD" at position 2 gives 1 and the row is kept; no match gives 0 - 1 =
            ' -1, which is kept.
            If ((InStr("LZDDLOMANADRPOKOBU94ABST", Strings.Left(rs.Fields(0).Value, 2)) - 1) Mod 2) = 0 Then
              rs.Delete()
              rs.MoveNext()
            Else
              rs.MoveNext()
            End If
          Loop Until rs.EOF = True
          rs.Close()

          OptionPut("Version", "9.2.3.0")
        End If

        If OptionGet("Version") < "9.2.4.0" Then
          On Error Resume Next
          DBAddNewTable(acc, "EMailsLog", 32)
          OptionPut("Version", "9.2.4.0")
          On Error GoTo DBaseOpen_ERR
        End If

        If OptionGet("Version") < "9.2.4.1" Then
          ' The column count stands in for "not yet added", so running this step again does not
          ' add a duplicate column.
          If acc.Tables("EMails").Columns.Count = 3 Then
            Call DBAddFieldToTable(acc, acc.Tables("EMails"), "Anlagen", ADOX.DataTypeEnum.adVarWChar, 100, True, False)
          End If
          OptionPut("Version", "9.2.4.1")
        End If

        If OptionGet("Version") < "9.2.5.0" Then
          If DatenbankUmstellen() = False Then Exit Sub

          ' The sum columns are dropped from both plans, and separate export tables are created in
          ' their place.
          acc.Tables("Haushaltsplan").Columns.Delete("SumAnzl")
          acc.Tables("Haushaltsplan").Columns.Delete("SumBetr")
          acc.Tables("Kontenplan").Columns.Delete("SumAnzl")
          acc.Tables("Kontenplan").Columns.Delete("SumBetr")

          DBAddNewTable(acc, "HaushaltsplanExport", 32)
          DBAddNewTable(acc, "KontenplanExport", 32)
          OptionPut("Version", "9.2.5.0")
        End If

        If OptionGet("Version") < "9.2.9.0" Then
          On Error Resume Next
          DBAddNewTable(acc, "AnlKassenbuch", 32)
          DBAddNewTable(acc, "AnlMitglieder", 32)
          OptionPut("Version", "9.2.9.0")
          ' The picture folder option is taken over from the older option, with a trailing
          ' backslash appended.
          OptionPut("Ordner_Bilder", OptionGet("DB_PicDir") & "\")
          On Error GoTo DBaseOpen_ERR
        End If

        If OptionGet("Version") < "9.3.0.0" Then
          AustauschBeitrag(ViewsAndQueries(""), False)
          Call DBAddFieldToTable(acc, acc.Tables("Einzugsparameter"), "SEPA", ADOX.DataTypeEnum.adDate, 0, True, False)
          OptionPut("Version", "9.3.0.0")
        End If

        ' This check runs on every pass through the 9.x chain, and the column count of 6 keeps the
        ' three fields from being added twice.
        If acc.Tables("MitgliedParameter").Columns.Count = 6 Then
          Call DBAddFieldToTable(acc, acc.Tables("MitgliedParameter"), "FontColor", ADOX.DataTypeEnum.adInteger, 11, True, False)
          Call DBAddFieldToTable(acc, acc.Tables("MitgliedParameter"), "BackColor", ADOX.DataTypeEnum.adInteger, 11, True, False)
          Call DBAddFieldToTable(acc, acc.Tables("MitgliedParameter"), "FontBold", ADOX.DataTypeEnum.adBoolean, 0, True, False)
        End If

        ' This resets the version to the newer scheme, so the 2.x and 3.x steps below run next:
        ' "1.0" < "2.1" is True. On later opens "1.0" > "7" is False, so the 9.x chain is not
        ' entered again.
        OptionPut("Version", "1.0")
      End If

      If OptionGet("Version") < "2.1" Then
        ' The version is only raised inside this column check; when Konto does not have exactly 4
        ' columns, it stays below "2.1".
        If acc.Tables("Konto").Columns.Count = 4 Then
          Call DBAddFieldToTable(acc, acc.Tables("Konto"), "IBAN", ADOX.DataTypeEnum.adVarWChar, 34, True, False)

          Dim rs As ADODB.Recordset
          rs = New ADODB.Recordset
          DBOpenADODBRecordSet(False, GloADOConn, rs, "SELECT * FROM Konto", False)
          Do Until rs.EOF = True
            ' An IBAN is computed only when both the bank code and the account number are present;
            ' other rows keep an empty IBAN.
            If Not (rs.Fields("Bankleitzahl").Value Is DBNull.Value _
              Or rs.Fields("Kontonummer").Value Is DBNull.Value) Then
              rs.Fields("IBAN").Value = IBAN(rs.Fields("Bankleitzahl").Value, rs.Fields("Kontonummer").Value, "")
              rs.Update()
            End If
            rs.MoveNext()
          Loop
          rs.Close()
          OptionPut("Version", "2.1")
        End If
      End If

      If OptionGet("Version") < "2.2" Then
        If acc.Tables("MitgliedParameter").Columns.Count = 9 Then
          Call DBAddFieldToTable(acc, acc.Tables("MitgliedParameter"), "ReadOnly", ADOX.DataTypeEnum.adBoolean, 0, True, False)
          Call DBAddFieldToTable(acc, acc.Tables("MitgliedParameter"), "Hide", ADOX.DataTypeEnum.adBoolean, 0, True, False)
        End If
        OptionPut("Version", "2.2")
      End If

      If OptionGet("Version") < "2.3" Then
        ' These tables and relations may already exist, so creation errors are ignored for this
        ' whole step.
        On Error Resume Next
        DBAddNewTable(acc, "Zählertypen", 32)
        DBAddNewTable(acc, "Zähler", 32)
        DBAddNewTable(acc, "Zählerstände", 32)
        DBAddNewTable(acc, "Zählerabrechnung", 32)
        AddRelationToTable(acc, "Zähler", "Zählerstände", "ZID", "ID", True)
        AddRelationToTable(acc, "Zählertypen", "Zähler", "Zählertyp", "ID", True)
        On Error GoTo DBaseOpen_ERR
        OptionPut("Version", "2.3")
      End If

      If OptionGet("Version") < "3.3" Then
        If DatenbankUmstellen() = False Then Exit Sub
        On Error Resume Next
        DBAddNewTable(acc, "Notizen", 32)
        ' The member reference columns in these three tables are renamed to MNr; missing tables or
        ' columns are skipped under Resume Next.
        acc.Tables("Einzugsdaten").Columns("Mitglied").Name = "MNr"
        acc.Tables("Kassenbuch").Columns("Mitglied").Name = "MNr"
        acc.Tables("Zähler").Columns("Mitglied").Name = "MNr"

        'neu für V3.3.0
        DBAddNewTable(acc, "AnlMitglieder", 32)

        ' The first key is removed before the rename so the rebuilt table can be created with its
        ' own key, and then the rows are copied: old fields 0 and 1 go to new fields 1 and 2, and
        ' new field 0 is not written.
        acc.Tables("AnlMitglieder").Keys.Delete(0)
        acc.Tables("AnlMitglieder").Name = "AnlMitgliederOLD"
        On Error GoTo DBaseOpen_ERR

        Dim rs2 As ADODB.Recordset
        Dim rs1 As ADODB.Recordset
        rs2 = New ADODB.Recordset
        rs1 = New ADODB.Recordset

        'neu für V3.3.0
        DBAddNewTable(acc, "AnlMitglieder", 32)
        DBOpenADODBRecordSet(False, GloADOConn, rs1, "SELECT * FROM AnlMitglieder", False)
        DBOpenADODBRecordSet(False, GloADOConn, rs2, "SELECT * FROM AnlMitgliederOLD", False)
        While rs2.EOF = False
          rs1.AddNew()
          rs1.Fields(1).Value = rs2.Fields(0).Value
          rs1.Fields(2).Value = rs2.Fields(1).Value
          rs2.MoveNext()
        End While
        rs1.UpdateBatch()
        rs1.Close()
        rs2.Close()
        acc.Tables.Delete("AnlMitgliederOLD")

        AddRelationToTable(acc, "Mitglieder", "AnlMitglieder", "RelaID", "MNr", True)

        On Error Resume Next
        acc.Tables("AnlKassenbuch").Keys.Delete(0)
        On Error GoTo DBaseOpen_ERR

        acc.Tables("AnlKassenbuch").Name = "AnlKassenbuchOLD"
        'neu für V3.3.0
        DBAddNewTable(acc, "AnlKassenbuch", 32)
        ' The same recordset objects are reused after Close to copy the Kassenbuch attachments,
        ' with the same shift of one field.
        DBOpenADODBRecordSet(False, GloADOConn, rs1, "SELECT * FROM AnlKassenbuch", False)
        DBOpenADODBRecordSet(False, GloADOConn, rs2, "SELECT * FROM AnlKassenbuchOLD", False)
        While rs2.EOF = False
          rs1.AddNew()
          rs1.Fields(1).Value = rs2.Fields(0).Value
          rs1.Fields(2).Value = rs2.Fields(1).Value
          rs2.MoveNext()
        End While
        rs1.UpdateBatch()
        rs1.Close()
        rs2.Close()
        acc.Tables.Delete("AnlKassenbuchOLD")
        AddRelationToTable(acc, "Kassenbuch", "AnlKassenbuch", "RelaID", "ID", True)
        DBAddNewTable(acc, "Verknüpfungen", 32)
        ' This writes "3.3.1", which is still below "3.4.0", so the next step runs as well.
        OptionPut("Version", "3.3.1")
      End If

      If OptionGet("Version") < "3.4.0" Then
        On Error Resume Next
        DBAddNewTable(acc, "Gruppen", 32)
        DBAddNewTable(acc, "GruppeParameter", 32)
        DBAddNewTable(acc, "GruppeCombotexte", 32)
        DBAddNewTable(acc, "GruppeLogbuch", 32)
        DBAddNewFieldValues("Gruppen", Nothing)
        DBAddNewFieldValues("GruppeParameter", Nothing)
        ' The payer column of the members table is renamed to MNr_Zahler.
        acc.Tables("Mitglieder").Columns("Zahler").Name = "MNr_Zahler"
        On Error GoTo DBaseOpen_ERR
        OptionPut("Version", "3.4.0")
      End If

      If OptionGet("Version") < "3.4.3" Then
        If DatenbankUmstellen() = False Then Exit Sub
        On Error Resume Next
        DBAddNewTable(acc, "GruppeNotizen", 32)

        On Error Resume Next
        ' A leftover KassenbuchOLD from an interrupted earlier run is removed first, and a missing
        ' table is ignored.
        acc.Tables.Delete("KassenbuchOLD")
        On Error GoTo DBaseOpen_ERR
        acc.Tables("Kassenbuch").Name = "KassenbuchOLD"
        DBAddNewTable(acc, "Kassenbuch", 32)
        Dim rs2 As ADODB.Recordset
        Dim rs1 As ADODB.Recordset
        rs2 = New ADODB.Recordset
        rs1 = New ADODB.Recordset
        DBOpenADODBRecordSet(False, GloADOConn, rs1, "SELECT * FROM Kassenbuch", False)
        DBOpenADODBRecordSet(False, GloADOConn, rs2, "SELECT * FROM KassenbuchOLD", False)
        ' Field 0 is never copied. Old fields 1 to 6 keep their index and later fields move up by
        ' two, so old field 7 lands in new field 9 and new fields 7 and 8 are left unset.
        If rs2.RecordCount > 0 Then
          While rs2.EOF = False
            rs1.AddNew()
            For i As Short = 1 To rs2.Fields.Count - 1
              If i > 6 Then
                rs1.Fields(i + 2).Value = rs2.Fields(i).Value
              Else
                rs1.Fields(i).Value = rs2.Fields(i).Value
              End If
            Next i
            rs2.MoveNext()
          End While
          rs1.UpdateBatch()
        End If
        rs1.Close()
        rs2.Close()
        ' Relations on Kassenbuch are removed before its old copy is deleted and are rebuilt
        ' afterwards against the new table.
        RelationsDEL()
        acc.Tables.Delete("KassenbuchOLD")
        RelationsADD(acc)
        If acc.Tables("Verknüpfungen").Columns.Count = 9 Then
          Call DBAddFieldToTable(acc, acc.Tables("Verknüpfungen"), "Feldreihe", ADOX.DataTypeEnum.adVarWChar, 100, True, False)
        End If

        OptionPut("Version", "3.4.3")
      End If

      If OptionGet("Version") < "3.4.4" Then
        If DatenbankUmstellen() = False Then Exit Sub
        On Error Resume Next
        DBAddNewTable(acc, "Verknüpfungen", 32)
        If acc.Tables("Verknüpfungen").Columns.Count = 9 Then
          Call DBAddFieldToTable(acc, acc.Tables("Verknüpfungen"), "Feldreihe", ADOX.DataTypeEnum.adVarWChar, 100, True, False)
        End If
        On Error GoTo DBaseOpen_ERR
        DBAddNewTable(acc, "Serienbriefe", 32)
        OptionPut("Version", "3.4.4")
      End If

      If OptionGet("Version") < "3.4.5" Then
        If DatenbankUmstellen() = False Then Exit Sub
        If acc.Tables("Serienbriefe").Columns.Count = 4 Then
          Call DBAddFieldToTable(acc, acc.Tables("Serienbriefe"), "Revers", ADOX.DataTypeEnum.adBoolean, 0, True, False)
          Call DBAddFieldToTable(acc, acc.Tables("Serienbriefe"), "RelOnly", ADOX.DataTypeEnum.adBoolean, 0, True, False)
        End If
        OptionPut("Version", "3.4.5")
      End If

      If OptionGet("Version") < "3.6.0" Then
        ' Fewer than 12 columns marks the old layout; if the table already has them, the version
        ' is not raised by this step.
        If acc.Tables("Kassenbuch").Columns.Count < 12 Then
          If DatenbankUmstellen() = False Then Exit Sub
          On Error Resume Next
          acc.Tables.Delete("KassenbuchOLD")
          On Error GoTo DBaseOpen_ERR
          acc.Tables("Kassenbuch").Name = "KassenbuchOLD"
          DBAddNewTable(acc, "Kassenbuch", 32)
          Dim rs2 As ADODB.Recordset
          Dim rs1 As ADODB.Recordset
          rs2 = New ADODB.Recordset
          rs1 = New ADODB.Recordset
          DBOpenADODBRecordSet(False, GloADOConn, rs1, "SELECT * FROM Kassenbuch", False)
          DBOpenADODBRecordSet(False, GloADOConn, rs2, "SELECT * FROM KassenbuchOLD", False)
          If rs2.RecordCount > 0 Then
            While rs2.EOF = False
              rs1.AddNew()
              ' Here only fields after 7 move, by one: old field 8 lands in new field 9, and new
              ' field 8 is left unset.
              For i As Short = 1 To rs2.Fields.Count - 1
                If i > 7 Then
                  rs1.Fields(i + 1).Value = rs2.Fields(i).Value
                Else
                  rs1.Fields(i).Value = rs2.Fields(i).Value
                End If
              Next i
              rs2.MoveNext()
            End While
            rs1.UpdateBatch()
          End If
          rs1.Close()
          rs2.Close()
          RelationsDEL()
          acc.Tables.Delete("KassenbuchOLD")
          RelationsADD(acc)

          OptionPut("Version", "3.6.0")
        End If
      End If

      If OptionGet("Version") < "3.6.2" Then
        If DatenbankUmstellen() = False Then Exit Sub
        ' With exactly 6 columns, the DTAUS and SEPA columns added in earlier 9.x steps are
        ' dropped again.
        If acc.Tables("Einzugsparameter").Columns.Count = 6 Then
          acc.Tables("Einzugsparameter").Columns.Delete("DTAUS")
          acc.Tables("Einzugsparameter").Columns.Delete("SEPA")
        End If
        OptionPut("Version", "3.6.2")
      End If

    End If

    If GloInfo = "" Then GoTo DBaseOpen_END ' Falsches Passwort

    ' *****************************************************************
    ViewsAndQueries("")
    ' *****************************************************************
    GloDatenbankart = OptionGet("Datenbankart")
    ' Datenbankart is applied and the key fields are set again after the views have been loaded.
    SetDatenbankart()
    KeyFieldsSet()

    Dim rsAbschnitt As ADODB.Recordset

    rsAbschnitt = New ADODB.Recordset
    ' With NameI sorted descending, the first row's ID becomes GloKBAbschnitt; an empty Abschnitt
    ' table raises an error and ends in the error block.
    DBOpenADODBRecordSet(False, GloADOConn, rsAbschnitt, "SELECT * FROM Abschnitt ORDER BY NameI DESC", False)
    GloKBAbschnitt = rsAbschnitt.Fields("ID").Value
    rsAbschnitt.Close()

    ' Clearing GloInfo here makes the later check end the open before the data is loaded.
    If TaltaNoText() = False Then GloInfo = ""

    SetStatusbar(True)

    Dim sAppPath As String
    sAppPath = Application.ExecutablePath

    ' The ten characters ending four before the end of the path are compared with GloAppName. For
    ' "C:\A\ABCDEFGHIJ.exe" (length 19), Mid starts at 6 and yields "ABCDEFGHIJ".
    GloManipuliert = Mid$(sAppPath, Len(sAppPath) - 13, 10) <> GloAppName


    If GloInfo = "" Then GoTo DBaseOpen_END ' Falsches Passwort


    SollIstFillBoth(True)

    SetBackGround()

    Dim Funktion As Short

    ' Val turns a missing or non-numeric option into 0, and only a positive value replaces
    ' GloFunctionReduc.
    Funktion = CShort(Val(OptionGet("FunktionenAus")))
    If 0 < Funktion Then
      GloFunctionReduc = Funktion
    End If

    CheckFunctionOrtBank(False)

    ' ####################################################################################################################
    If GloDBLocalOrServer = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\CyviVan\Verein.accdb" Then
      ' Only the default database in the user's Documents folder gets these folder options
      ' rewritten to paths relative to the database.
      OptionPut("Ordner_Bilder", "{DB-Pfad}Bilder\")
      OptionPut("Ordner_Belege", "{DB-Pfad}Belege\")
      OptionPut("Ordner_Dokumente", "{DB-Pfad}Dokumente\")
    End If
    ' ####################################################################################################################

    If GloServerSelected = True Then MySQLCreateFunct(False)


    Menu_ExterneTabellen(acc)


    SetMenueEnabled(True)

    ' This gets the last write time captured before the open, not the time of the writes made
    ' during it.
    Datensicherung(DatumDB)

    ' This jumps over the error block on success.
    GoTo DBaseOpen_END

    ' ####################################################################################################################
DBaseOpen_ERR:
    ' ####################################################################################################################

    If GloDBLocalOrServer <> "" Then
      ' The path is cleared after the message, so code that checks GloDBLocalOrServer treats the
      ' database as not open.
      MessageBox.Show("Dateiname:" & vbNewLine & GloDBLocalOrServer & vbNewLine & vbNewLine & Err.Description, "Fehler beim Öffnen der Datenbank", MessageBoxButtons.OK, MessageBoxIcon.Error)
      GloDBLocalOrServer = ""
      GloADOConn.Close()
    End If

    SetMenueEnabled(False)
    ' Any message window still shown during the open is closed along with the failed open.
    If Not myfrmMessage Is Nothing Then myfrmMessage.Close()

DBaseOpen_END:
  End Sub

End Class
