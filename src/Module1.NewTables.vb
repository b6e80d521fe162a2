' Builds database connections and creates the program's tables and starting rows, either in a
' local Access or Excel file through ADOX and ADODB, or on a MySQL server. Connection targets are
' slash-separated strings in the form server/port/database/user/password. The two connection
' routines split them the same way and share the global MySQL password. Table layouts come from
' DBStructure_GetTableFields as 2-D arrays: column 0 is the name, 1 the type text, 2 the size and
' 3 the primary-key flag. Column 4 means unique to the ADOX builders but auto-increment to the
' MySQL column builder. Rows from the first "Index" row on describe indexes.
Imports System.Drawing.Printing
Imports ADODB
Imports ADOX
Imports CyviVan.ColumnHeader
Imports CyviVan.frmKasse
Imports MySql.Data.MySqlClient

Partial Module Module1

	Friend Sub DBOpenMySQLConn(ByRef Conn As MySqlConnection, ByVal FName As String, ByVal RaisError As Boolean, Optional ConnOnly As Boolean = False)
		Dim MyMessage As String

		MyMessage = "MySQLConnection: "
		' Does nothing if the connection is already open or connecting, so callers can call it
		' before every use.
		If Conn.State = ConnectionState.Closed Then
			Try
				Dim Params() As String = Split(FName, "/")
				' The fifth part fills the password only while the global one is still empty, so a
				' password set earlier wins over the string's.
				If GloMySQLPwd = "" Then GloMySQLPwd = Params(4)
				' ConnOnly leaves out the database part so that the connection reaches the server
				' alone, and it adds utf8 as the character set.
				If ConnOnly Then
					Conn.ConnectionString = $"Server={Params(0)}; Port={Params(1)}; User={Params(3)}; Pwd={GloMySQLPwd}; CharSet=utf8;"
				Else
					Conn.ConnectionString = $"Server={Params(0)}; Port={Params(1)}; Database={Params(2)}; User={Params(3)}; Pwd={GloMySQLPwd};"
				End If
				Conn.Open()
			Catch ex As Exception
				' The error is raised again on both paths. The message box only adds the
				' connection state, the connection string and the error source before that.
				If RaisError Then
					Err.Raise(Err.Number)
				Else
					If Conn.State = ConnectionState.Open Then
						MyMessage &= "OPEN"
					Else
						MyMessage &= "CLOSED"
					End If
					MessageBox.Show(MyMessage & vbNewLine & Conn.ConnectionString & vbNewLine & vbNewLine & Err.Description & vbNewLine & "Auslöser: " & Err.Source, "Fehler in der SQL-Connection", MessageBoxButtons.OK)
					Err.Raise(Err.Number)
				End If
			End Try
		End If
	End Sub

	Friend Function DBGetConnectionString(ByVal Destination As String) As String
		Dim ConnStrg As String

		' A server target becomes an ODBC string through MSDASQL. Unlike DBOpenMySQLConn, a
		' non-empty fifth part here always replaces the global password.
		If DBDatabaseOnServer(Destination) Then
			Dim Params() As String = Strings.Split(Destination, "/")
			If Params(4) <> "" Then GloMySQLPwd = Params(4)
			ConnStrg = $"Provider=MSDASQL.1;Driver={{MySQL ODBC 8.0 Unicode Driver}};Server={Params(0)}; Port={Params(1)};Database={Params(2)};User={Params(3)};Pwd={GloMySQLPwd};"
		Else
			' For a file, its extension picks the provider: Jet 4.0 for mdb and xls, ACE 12.0 for
			' accdb and xlsx.
			Dim FileType As String = FileExtOnly(Destination)
			ConnStrg = "Provider=Microsoft."
			If FileType = "mdb" Or FileType = "xls" Then ConnStrg &= "Jet.OLEDB.4.0"
			If FileType = "accdb" Or FileType = "xlsx" Then ConnStrg &= "ACE.OLEDB.12.0"
			ConnStrg &= ";Data Source = '" & Destination & "'"
			' Quotes in the Access password are doubled so that it fits inside the quoted value;
			' a"b becomes a""b.
			If FileType = "mdb" Or FileType = "accdb" Then ConnStrg &= ";Jet OLEDB:Database Password = """ & Replace(GloAccessPwd, """", """""") & """"
			If FileType = "xls" Then ConnStrg &= ";Extended Properties=Excel 8.0;"
			If FileType = "xlsx" Then ConnStrg &= ";Extended Properties=Excel 12.0 Xml;"
		End If

		Return ConnStrg
	End Function

	Friend Sub DBAddNewTable(ByVal catalog As ADOX.Catalog, ByVal TabName As String, Optional ComboTextLen As Short = 32)
		Dim i As Short
		Dim MyTab As ADOX.Table
		Dim MyInx As ADOX.Index
		Dim Paras(,) As String
		Dim PrimKey As Boolean
		Dim FirstIndex As Short
		Dim UniqueIndex As Boolean

		'Create Table
		MyTab = New ADOX.Table With {.Name = TabName}
		Paras = DBStructure_GetTableFields(TabName)					'Tabellenfelder laden: eine Tabelle = 1 Array
		' For any table whose name contains "ombo", the third row's size is overridden with
		' ComboTextLen, which defaults to 32.
		If InStr(TabName, "ombo") > 0 Then Paras(2, 2) = ComboTextLen
		' Field rows are added until the first "Index" row, whose position is kept so that the
		' index loop below can start there.
		For i = 0 To UBound(Paras)
			PrimKey = Paras(i, 3) = 1
			UniqueIndex = Paras(i, 4) = 1
			If Paras(i, 1) = "Index" Then
				FirstIndex = i
				Exit For
			Else
				DBAddFieldToTable(catalog, MyTab, Paras(i, 0), DBFTypeConv("ADOText", "ADOType", Paras(i, 1)), Paras(i, 2), PrimKey, UniqueIndex)
			End If
		Next
		' The table must be appended to the catalog before its indexes are appended to it.
		catalog.Tables.Append(MyTab)

		If FirstIndex > 0 Then
			For i = FirstIndex To UBound(Paras)
				MyInx = New ADOX.Index With {
					.Name = Paras(i, 0),
					.PrimaryKey = Paras(i, 3) = 1,
					.Unique = Paras(i, 4) = 1}
				' Each index covers the single column named by its own row.
				MyInx.Columns.Append(Paras(i, 0), ADOX.DataTypeEnum.adInteger, 0)
				MyTab.Indexes.Append(MyInx)
			Next
		End If
	End Sub

	Friend Sub DBAddNewTableWithParas(ByVal TabName As String, ByVal Paras(,) As String)
		Dim MyCat As ADOX.Catalog
		Dim MyTab As ADOX.Table
		Dim MyInx As ADOX.Index
		Dim i As Short

		MyCat = New ADOX.Catalog
		MyTab = New ADOX.Table

		With MyCat
			.ActiveConnection = GloADOConn
			MyTab.Name = TabName
			Dim MyCol As ADOX.Column
			Dim ColType As Short
			Dim FirstIndex As Short
			Dim UniqueIndex As Boolean
			Dim PrimKey As Boolean

			' An empty name ends the field list early, so an array with unused trailing rows is
			' accepted.
			For i = 0 To UBound(Paras)
				If Paras(i, 0) = "" Then Exit For
				MyCol = New ADOX.Column With {
					.ParentCatalog = MyCat
				}
				PrimKey = Paras(i, 3) = 1
				UniqueIndex = Paras(i, 4) = 1
				If Paras(i, 1) = "Index" Then
					FirstIndex = i
					Exit For
				Else
					ColType = DBFTypeConv("ADOText", "ADOType", Paras(i, 1))
					DBAddFieldToTable(MyCat, MyTab, Paras(i, 0), ColType, Paras(i, 2), PrimKey, UniqueIndex)
				End If
			Next

			' If the append fails, the error is reported and no indexes are built.
			Try
				.Tables.Append(MyTab)
			Catch ex As Exception
				ErrorHandler("Append Table " & TabName, ex.Message)
				Exit Sub
			End Try

			If FirstIndex > 0 Then
				For i = FirstIndex To UBound(Paras)
					MyInx = New ADOX.Index With {
						.Name = Paras(i, 0),
						.PrimaryKey = Paras(i, 3) = 1,
						.Unique = Paras(i, 4) = 1}

					MyInx.Columns.Append(Paras(i, 0), ADOX.DataTypeEnum.adInteger, 0)
					MyTab.Indexes.Append(MyInx)
				Next
			End If
		End With
	End Sub

	Friend Sub DBAddNewTablesFieldValues()
		' Tables are filled one at a time, and each call opens its own recordset on the current
		' target.
		DBAddNewFieldValues("Mitglieder")
		DBAddNewFieldValues("Gruppen")
		DBAddNewFieldValues("MitgliedParameter")
		DBAddNewFieldValues("GruppeParameter")
		DBAddNewFieldValues("Optionen")

		DBAddNewFieldValues("Abschnitt")
		DBAddNewFieldValues("Konto")
		DBAddNewFieldValues("Position")

		DBAddNewFieldValues("Haushaltsplan")
		DBAddNewFieldValues("Kassenbuch")
		DBAddNewFieldValues("Kontenplan")


		DBAddNewFieldValues("Funktionen")
		' The choice lists are filed under the field numbers of the new member table.
		DBOpenMyADODBConn(GloADOConn, GloDBLocalOrServer)
		KeyFieldsSet()
		DBAddNewFieldValues("Combotexte")
	End Sub

	Friend Sub DBAddNewFieldValues(ByVal TabName As String, Optional FVals(,) As String = Nothing)
		Dim rs As New ADODB.Recordset
		Dim FieldValues(,) As String
		Dim i As Short
		Dim j As Short
		Dim UBStructure As Short

		If IsNothing(FVals) Then
			FieldValues = AddNewFieldGetValues(TabName)
		Else
			FieldValues = FVals
		End If
		' An array with only one column counts as having nothing to add.
		If UBound(FieldValues, 2) = 0 Then Exit Sub

		UBStructure = UBound(FieldValues, 2)
		If GloServerSelected Then
			DBOpenMyADODBConn(GloADOConnMySQL, GloDBLocalOrServer)
			DBOpenADODBRecordSet(False, GloADOConnMySQL, rs, "SELECT * FROM [" & TabName & "]", False)
		Else
			DBOpenMyADODBConn(GloADOConn, GloDBLocalOrServer)
			DBOpenADODBRecordSet(False, GloADOConn, rs, "SELECT * FROM [" & TabName & "]", False)
		End If

		' From here on, a value that a field rejects is skipped, and the row is still saved with
		' its other values.
		On Error Resume Next
		For i = 0 To UBound(FieldValues, 1)
			rs.AddNew()
			For j = 0 To UBStructure
				If FieldValues(i, j) <> "" Then
					If GloServerSelected Then
						' On the server, the marker "X" is stored as 0. Booleans become -1 or 0
						' for tinyint fields, and a decimal comma becomes a point, so 12,50 is
						' written as 12.50.
						If FieldValues(i, j) = "X" Then FieldValues(i, j) = 0
						Select Case rs.Fields(j).Type
							Case ADODB.DataTypeEnum.adTinyInt
								If FieldValues(i, j) = "True" Then FieldValues(i, j) = "-1"
								If FieldValues(i, j) = "False" Then FieldValues(i, j) = "0"
							Case ADODB.DataTypeEnum.adNumeric
								FieldValues(i, j) = FieldValues(i, j).Replace(",", ".")
						End Select
						rs.Fields(j).Value = FieldValues(i, j)	'z.B. Datumswert aus Filemaker '05.02.2007 12:00:00 AM
					Else
						' Locally, "X" leaves the field unset. Text is cut to the field's defined
						' size, so a 10-character value in a size-5 field keeps its first 5
						' characters. Numbers are converted with the current culture.
						If FieldValues(i, j) <> "X" Then
							Select Case rs.Fields(j).Type
								Case ADODB.DataTypeEnum.adVarWChar
									rs.Fields(j).Value = Left(FieldValues(i, j), rs.Fields(j).DefinedSize)
								Case ADODB.DataTypeEnum.adSingle
									rs.Fields(j).Value = CSng(FieldValues(i, j))
								Case ADODB.DataTypeEnum.adDouble
									rs.Fields(j).Value = CDbl(FieldValues(i, j))
								Case ADODB.DataTypeEnum.adCurrency, ADODB.DataTypeEnum.adNumeric
									rs.Fields(j).Value = CDec(FieldValues(i, j))
								Case Else
									rs.Fields(j).Value = FieldValues(i, j)
							End Select
						End If
					End If
				End If
			Next j
			' Each row is written as soon as its fields are set.
			rs.UpdateBatch()
		Next i
		rs.Close()
	End Sub
	Friend Sub DBAccessDBAddNewTables(ByVal catalog As ADOX.Catalog, Optional ByVal KeineMitglieder As Boolean = False)
		Dim i As Short
		Dim TabName As String

		For i = 0 To UBound(DBStructure_Tables)
			TabName = DBStructure_Tables(i)
			' The condition skips "Mitglieder" only when KeineMitglieder is True; otherwise every
			' table in DBStructure_Tables is built.
			If Not KeineMitglieder Or (KeineMitglieder And TabName <> "Mitglieder") Then
				'ProgressMeldung
				System.Windows.Forms.Application.DoEvents()
				If myfrmProgress IsNot Nothing Then myfrmProgress.MyText = TabName
				DBAddNewTable(catalog, TabName)
			End If
		Next i
	End Sub

	Friend Sub DBMySQLTablesCreate(Optional KeineMitglieder As Boolean = False)
		Dim TabName As String

		For i As Short = 0 To UBound(DBStructure_Tables)
			TabName = DBStructure_Tables(i)
			If Not KeineMitglieder Or (KeineMitglieder And TabName <> "Mitglieder") Then
				DBMySQLTableCreate(TabName, DBStructure_GetTableFields(TabName))
			End If
		Next
	End Sub

	Friend Sub DBMySQLTableCreate(ByVal TabName As String, ByVal Paras(,) As String)
		Dim SQLCom As String

		'ProgressMeldung
		System.Windows.Forms.Application.DoEvents()
		' This needs myfrmProgress to exist, unlike DBAccessDBAddNewTables, which checks for it
		' first.
		myfrmProgress.MyText = TabName

		' The first row always starts the column list, and later rows stop at the first empty
		' name.
		SQLCom = DBMySQLTableColDef(Paras, 0)
		For FNum As Short = 1 To UBound(Paras)
			If Paras(FNum, 0) = "" Then Exit For
			SQLCom &= ", " & DBMySQLTableColDef(Paras, FNum)
		Next
		' The flag is set to True before running the command so that the command goes to the
		' server.
		GloServerSelected = True
		Try
			DBExecuteCommand("CREATE TABLE IF NOT EXISTS " & TabName & " (" & SQLCom & ")", True, False)
		Catch ex As Exception
			MessageBox.Show(ex.Message & vbNewLine & SQLCom, TabName)
		End Try
	End Sub

	Friend Function DBMySQLTableColDef(ByVal Paras(,) As String, ByVal FNum As Short) As String
		Dim SQLCom As String = ""
		Dim Auto As Boolean
		Dim PrimKey As Boolean
		Dim FName As String

		FName = Paras(FNum, 0)
		PrimKey = Paras(FNum, 3) = 1
		Auto = Paras(FNum, 4) = 1
		' An "Index" row named ID or MNr becomes the primary key; any other index row becomes a
		' unique index.
		If Paras(FNum, 1) = "Index" Then
			If FName = "ID" Or FName = "MNr" Then
				SQLCom &= "PRIMARY KEY(" & FName & ")"
			Else
				SQLCom &= "UNIQUE INDEX(" & FName & ")"
			End If
		Else
			' For example, the row (Name, T, 50, 0, 0) gives `Name` T(50) NOT NULL.
			SQLCom &= "`" & FName & "` "
			SQLCom &= DBFTypeConv("ADOText", "SQLText", Paras(FNum, 1))
			' Size 50 gives "(50)" after the type; size 0 adds nothing. A type with its size in it
			' ("Decimal(8,2)", which Datenfelder gives its precision) gets none.
			If Paras(FNum, 2) > 0 And Right(SQLCom, 1) <> ")" Then SQLCom &= "(" & Paras(FNum, 2) & ")"
			' Primary-key columns are left without NOT NULL here.
			If Not PrimKey Then SQLCom &= " NOT NULL"
			If Auto Then SQLCom &= " AUTO_INCREMENT "
		End If
		Return SQLCom
	End Function

End Module
