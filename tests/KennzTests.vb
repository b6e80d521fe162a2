''' <summary>
''' The reference database TaltaNoKENNZ.accdb that the build puts beside the exe: the search of
''' Allgemein > "BLZ, BIC, PLZ, ONKZ, Länder" and the member mask's bank look-up (Module1).
''' </summary>
Public Class KennzTests
    ''' <summary>What Start_Load sets after its check: the file beside the exe.</summary>
    Private Shared Sub UseKennzFile()
        GloKENNZFile = Application.StartupPath & "\TaltaNoKENNZ.accdb"
        Check.IsTrue(File.Exists(GloKENNZFile), GloKENNZFile)
    End Sub

    ''' <summary>Picks table, country and code search in the form, types the text, returns the rows.</summary>
    Private Shared Function Search(f As frmAllg_Leitzahl, table As RadioButton, country As RadioButton, text As String) As String
        table.Checked = True
        country.Checked = True
        f.radLZ.Checked = True
        f.teSearch.Text = ""
        f.teSearch.Text = text
        Return String.Join(";", f.dgridFound.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).
            Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell)().Skip(1).Select(Function(c) CStr(c.Value)))))
    End Function

    Public Sub TestSearchFindsBankAndPlaceByCodeInEachCountry()
        InMain(Sub()
                   UseKennzFile()
                   myfrmMain_Start.KennzahlenMenu.Enabled = True ' as SetMenueEnabled does when the file is there
                   myfrmMain_Start.KennzahlenMenu.PerformClick()
                   Dim f = Application.OpenForms.OfType(Of frmAllg_Leitzahl)().Single()
                   ' A bank by the first digits of its code, with its BIC.
                   Check.AreEqual("10000000|Deutsche Bundesbank|Berlin|MARKDEF1100;10010010|Postbank|Berlin|PBNKDEFFXXX;10050000|Berliner Sparkasse|Berlin|BELADEBEXXX",
                                  Search(f, f.radBank, f.radDE, "100"), "BankDE")
                   Check.AreEqual("Bankleitzahlen von Deutschland", f.Text, "headline")
                   Check.AreEqual("20111|Erste Bank der oesterreichischen Sparkassen|Wien|GIBAATWWXXX", Search(f, f.radBank, f.radAT, "201"), "BankAT")
                   Check.AreEqual("00700|Zürcher Kantonalbank|Zürich|ZKBKCHZZ80A;00790|Berner Kantonalbank|Bern|KBBECH22XXX", Search(f, f.radBank, f.radCH, "007"), "BankCH")
                   ' A place by its postal code, a dialling code, a country.
                   Check.AreEqual("50667|Köln", Search(f, f.radPost, f.radDE, "50667"), "PostDE")
                   Check.AreEqual("5020|Salzburg", Search(f, f.radPost, f.radAT, "5020"), "PostAT")
                   Check.AreEqual("8001|Zürich", Search(f, f.radPost, f.radCH, "8001"), "PostCH")
                   Check.AreEqual("0221|Köln;0228|Bonn", Search(f, f.radTele, f.radDE, "022"), "TeleDE")
                   Check.AreEqual("0662|Salzburg", Search(f, f.radTele, f.radAT, "0662"), "TeleAT")
                   Check.AreEqual("CH|Schweiz", Search(f, f.radISO, f.radDE, "CH"), "ISO3166")
                   ' One character runs no query.
                   Check.AreEqual("", Search(f, f.radBank, f.radDE, "3"), "too short")
                   ' Dialling codes picked while Switzerland is chosen: there is no Swiss table, Germany's is searched.
                   f.radCH.Checked = True
                   f.radTele.Checked = True
                   f.teSearch.Text = "022"
                   Check.AreEqual("Telefon Ortsnetzkennzahlen (ONKZ) von Deutschland|2", f.Text & "|" & f.dgridFound.Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow), "TeleDE after CH")
                   f.Close()
               End Sub)
    End Sub

    ''' <summary>A bank code typed for a member fills bank name and BIC; without an account number the
    ''' IBAN stays empty.</summary>
    Public Sub TestMemberBankNameAndBicFilledFromBankCode()
        InMain(Sub()
                   UseKennzFile()
                   Dim db = Path.Combine(TempDir(), "Verein.accdb")
                   Dim cat As New ADOX.Catalog
                   cat.Create(DBGetConnectionString(db))
                   Dim conn As New ADODB.Connection
                   DBOpenMyADODBConn(conn, db)
                   conn.Execute("CREATE TABLE Mitglieder (ID INTEGER PRIMARY KEY, Bankleitzahl VARCHAR(8), Bankname VARCHAR(50), BIC VARCHAR(11), LKZ VARCHAR(2), Kontonummer VARCHAR(10), IBAN VARCHAR(34))")
                   conn.Execute("INSERT INTO Mitglieder (LKZ) VALUES ('AT')")
                   Dim rs As New ADODB.Recordset
                   DBOpenADODBRecordSet(False, conn, rs, "SELECT * FROM Mitglieder")
                   Dim keep = CType(GloKeyF.Clone(), Short())
                   Try
                       For i = 0 To UBound(GloKeyF) : GloKeyF(i) = -1 : Next
                       GloKeyF(KF_BLZ) = 1 : GloKeyF(KF_BAN) = 2 : GloKeyF(KF_BIC) = 3 : GloKeyF(KF_LCD) = 4 : GloKeyF(KF_KON) = 5 : GloKeyF(KF_IBA) = 6
                       ' As the member mask stores a typed bank code: padded for the member's country.
                       DBSetFieldValue_TypeChecked("Mitglieder", rs, 1, "1000")
                   Finally
                       Array.Copy(keep, GloKeyF, keep.Length)
                   End Try
                   Check.AreEqual("01000", rs.Fields("Bankleitzahl").Value, "Bankleitzahl")
                   Check.AreEqual("Oesterreichische Nationalbank", rs.Fields("Bankname").Value, "Bankname")
                   Check.AreEqual("NABAATWWXXX", rs.Fields("BIC").Value, "BIC")
                   Check.IsTrue(IsDBNull(rs.Fields("IBAN").Value), "IBAN: " & rs.Fields("IBAN").Value.ToString())
                   rs.Close()
                   conn.Close()
               End Sub)
    End Sub
End Class
