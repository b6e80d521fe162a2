' Stands in for ADOX, Microsoft ADO Ext. for DDL and Security (COM, Windows only): Catalog,
' Table, Column, Index, Key, View and Procedure with their collections, as far as the program
' calls them. Appending creates real tables, indexes, foreign keys and views in the database of
' the provider mapping (stubs/Provider.vb): a SQLite file for Jet/ACE, the MariaDB database for
' MSDASQL. Jet's stored queries are SQLite views (a select query) or rows of the system table
' MSysProcedures (action queries); the Access text of a query is kept beside it.
Imports System.Data.Common
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Text.RegularExpressions
Imports CyviVan

Namespace Global.ADOX

    Public Enum DataTypeEnum
        adEmpty = 0 : adTinyInt = 16 : adSmallInt = 2 : adInteger = 3 : adBigInt = 20
        adUnsignedTinyInt = 17 : adUnsignedSmallInt = 18 : adUnsignedInt = 19 : adUnsignedBigInt = 21
        adSingle = 4 : adDouble = 5 : adCurrency = 6 : adDecimal = 14 : adNumeric = 131
        adBoolean = 11 : adError = 10 : adUserDefined = 132 : adVariant = 12 : adIDispatch = 9
        adIUnknown = 13 : adGUID = 72 : adDate = 7 : adDBDate = 133 : adDBTime = 134
        adDBTimeStamp = 135 : adBSTR = 8 : adChar = 129 : adVarChar = 200 : adLongVarChar = 201
        adWChar = 130 : adVarWChar = 202 : adLongVarWChar = 203 : adBinary = 128
        adVarBinary = 204 : adLongVarBinary = 205 : adChapter = 136 : adFileTime = 64
        adPropVariant = 138 : adVarNumeric = 139
    End Enum
    Public Enum KeyTypeEnum
        adKeyPrimary = 1 : adKeyForeign = 2 : adKeyUnique = 3
    End Enum
    Public Enum RuleEnum
        adRINone = 0 : adRICascade = 1 : adRISetNull = 2 : adRISetDefault = 3
    End Enum
    Public Enum ColumnAttributesEnum
        adColFixed = 1 : adColNullable = 2
    End Enum

    Friend Module AdoxErrors
        Friend Function Fail(message As String, Optional hr As Integer = StubProvider.E_FAIL) As COMException
            Return New COMException(message, hr)
        End Function
        Friend Function NotFound(name As Object) As COMException
            Return New COMException("Das Objekt '" & CStr(name) & "' wurde in der Auflistung nicht gefunden.", -2146825023)
        End Function
    End Module

    ''' <summary>A collection of named ADOX objects (Item by index or name, Count, For Each).</summary>
    Public MustInherit Class NamedCollection(Of T)
        Implements IEnumerable
        ''' <summary>
        ''' Every Item, Count and For Each calls Load again, which reads the database anew and
        ''' builds new objects each time. As a result, changes made outside the catalog show at
        ''' once, while ADOX collections keep what they have read until Refresh is called.
        ''' </summary>
        Protected MustOverride Function Load() As List(Of T)
        Protected MustOverride Function ItemName(x As T) As String

        Default Public ReadOnly Property Item(Index As Object) As T
            Get
                Dim all = Load()
                If TypeOf Index Is String Then
                    Dim found = all.FirstOrDefault(Function(x) String.Equals(ItemName(x), CStr(Index), StringComparison.OrdinalIgnoreCase))
                    If found Is Nothing Then Throw NotFound(Index)
                    Return found
                End If
                Dim i = CInt(Index)
                If i < 0 OrElse i >= all.Count Then Throw NotFound(Index)
                Return all(i)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Load().Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Load().GetEnumerator()
        End Function
    End Class

#Region "Catalog"
    Public Class Catalog
        Private _conn As ADODB.Connection

        ''' <summary>A Connection, or a connection string that is opened.</summary>
        Public Property ActiveConnection As Object
            Get
                Return _conn
            End Get
            Set(value As Object)
                If TypeOf value Is String Then
                    Dim c As New ADODB.Connection()
                    c.Open(CStr(value))
                    _conn = c
                Else
                    _conn = DirectCast(value, ADODB.Connection)
                End If
            End Set
        End Property

        ''' <summary>Creates the new database (file, or database on the server) and binds to it.</summary>
        Public Function Create(ConnectString As String) As Object
            Dim c As New ADODB.Connection()
            c.ConnectionString = ConnectString
            c.Db = StubProvider.OpenStubConnection(ConnectString, create:=True)
            _conn = c
            Return c
        End Function

        Friend ReadOnly Property Db As DbConnection
            Get
                If _conn Is Nothing OrElse _conn.State = 0 Then Throw Fail("Der Vorgang ist für ein geschlossenes Objekt nicht zulässig.", -2146824584)
                Return _conn.Db
            End Get
        End Property

        Friend ReadOnly Property IsServer As Boolean
            Get
                Return StubProvider.IsMySql(Db)
            End Get
        End Property

        Public ReadOnly Property Tables As Tables
            Get
                Return New Tables(Me)
            End Get
        End Property
        Public ReadOnly Property Views As Views
            Get
                Return New Views(Me)
            End Get
        End Property
        Public ReadOnly Property Procedures As Procedures
            Get
                Return New Procedures(Me)
            End Get
        End Property

        Friend Function Q(name As String) As String
            Return StubProvider.QuoteName(name, Db)
        End Function

        Friend Sub Exec(sql As String, ParamArray values() As Object)
            Try
                Using cmd = StubProvider.NewCommand(Db, sql, _conn.Tx, values)
                    cmd.ExecuteNonQuery()
                End Using
            Catch ex As DbException
                Throw Fail(ex.Message)
            End Try
        End Sub

        Friend Function Rows(sql As String, ParamArray values() As Object) As List(Of Object())
            Dim res As New List(Of Object())
            Using cmd = StubProvider.NewCommand(Db, sql, _conn.Tx, values)
                Using rd = cmd.ExecuteReader()
                    While rd.Read()
                        Dim v(rd.FieldCount - 1) As Object
                        rd.GetValues(v)
                        res.Add(v)
                    End While
                End Using
            End Using
            Return res
        End Function

        Friend Function TableExists(name As String) As Boolean
            If IsServer Then Return Rows("SELECT 1 FROM information_schema.TABLES WHERE TABLE_SCHEMA = DATABASE() AND TABLE_NAME = @p0", name).Count > 0
            Return Rows("SELECT 1 FROM sqlite_master WHERE type IN ('table','view') AND name = @p0 COLLATE NOCASE", name).Count > 0
        End Function

        ''' <summary>The canonical name of a table as stored.</summary>
        Friend Function RealName(name As String) As String
            If IsServer Then Return name
            Dim r = Rows("SELECT name FROM sqlite_master WHERE type IN ('table','view') AND name = @p0 COLLATE NOCASE", name)
            Return If(r.Count > 0, CStr(r(0)(0)), name)
        End Function

        ' ------------------------------------------------------------- SQLite table definitions
        Friend Function ReadDef(table As String) As SqliteTableDef
            table = RealName(table)
            Dim def As New SqliteTableDef With {.Name = table}
            Dim sqlRows = Rows("SELECT sql FROM sqlite_master WHERE type = 'table' AND name = @p0", table)
            If sqlRows.Count = 0 Then Throw NotFound(table)
            Dim createSql = CStr(sqlRows(0)(0))
            Dim pk As New SortedDictionary(Of Integer, String)
            For Each r In Rows("PRAGMA table_info(" & Q(table) & ")")
                Dim c As New SqliteColumnDef With {.Name = CStr(r(1)), .Decl = CStr(If(TypeOf r(2) Is String, r(2), "")), .NotNull = CLng(r(3)) <> 0,
                                                    .DefaultSql = If(r(4) Is DBNull.Value, Nothing, CStr(r(4)))}
                If CLng(r(5)) > 0 Then pk(CInt(r(5))) = c.Name
                def.Columns.Add(c)
            Next
            def.PkCols = pk.Values.ToList()
            If def.PkCols.Count = 1 AndAlso Regex.IsMatch(createSql, "AUTOINCREMENT", RegexOptions.IgnoreCase) Then
                def.Columns.First(Function(c) c.Name = def.PkCols(0)).AutoIncrement = True
            End If
            Dim pkName = Regex.Match(createSql, "CONSTRAINT\s+""((?:[^""]|"""")+)""\s+PRIMARY\s+KEY", RegexOptions.IgnoreCase)
            def.PkName = If(pkName.Success, pkName.Groups(1).Value.Replace("""""", """"), If(def.PkCols.Count > 0, def.PkCols(0), ""))
            For Each m As Match In Regex.Matches(createSql, "CONSTRAINT\s+""((?:[^""]|"""")+)""\s+FOREIGN\s+KEY\s*\(([^)]*)\)\s*REFERENCES\s+""?((?:[^""]|"""")+?)""?\s*\(([^)]*)\)\s*ON\s+UPDATE\s+(CASCADE|NO ACTION|SET NULL|SET DEFAULT|RESTRICT)\s+ON\s+DELETE\s+(CASCADE|NO ACTION|SET NULL|SET DEFAULT|RESTRICT)", RegexOptions.IgnoreCase)
                def.Fks.Add(New SqliteFkDef With {.Name = m.Groups(1).Value.Replace("""""", """"), .Cols = SplitNames(m.Groups(2).Value),
                            .RefTable = m.Groups(3).Value.Replace("""""", """"), .RefCols = SplitNames(m.Groups(4).Value),
                            .OnUpdate = m.Groups(5).Value.ToUpperInvariant(), .OnDelete = m.Groups(6).Value.ToUpperInvariant()})
            Next
            Return def
        End Function

        Private Shared Function SplitNames(s As String) As List(Of String)
            Return s.Split(","c).Select(Function(x) x.Trim().Trim(""""c, "["c, "]"c, "`"c).Replace("""""", """")).Where(Function(x) x <> "").ToList()
        End Function

        ''' <summary>Re-creates a SQLite table with a changed definition, keeping its rows and
        ''' indexes (SQLite cannot add keys or constraints to a table in place).</summary>
        Friend Sub Rebuild(table As String, change As Action(Of SqliteTableDef))
            Dim def = ReadDef(table)
            Dim oldCols = def.Columns.Select(Function(c) c.Name).ToList()
            change(def)
            Dim keep = def.Columns.Where(Function(c) oldCols.Contains(c.OldName)).ToList()
            Dim indexes = Rows("SELECT sql FROM sqlite_master WHERE type = 'index' AND tbl_name = @p0 AND sql IS NOT NULL", def.Name).Select(Function(r) CStr(r(0))).ToList()
            Dim tmp = def.Name & "__neu"
            Exec("PRAGMA foreign_keys = OFF")
            Exec("PRAGMA legacy_alter_table = ON")
            Try
                Exec("BEGIN")
                Try
                    Exec(def.CreateSql(tmp, Me))
                    Exec("INSERT INTO " & Q(tmp) & " (" & String.Join(", ", keep.Select(Function(c) Q(c.Name))) & ") SELECT " &
                         String.Join(", ", keep.Select(Function(c) Q(c.OldName))) & " FROM " & Q(def.Name))
                    Exec("DROP TABLE " & Q(def.Name))
                    Exec("ALTER TABLE " & Q(tmp) & " RENAME TO " & Q(def.Name))
                    For Each ix In indexes
                        Try
                            Exec(ix)
                        Catch
                            ' an index on a dropped column goes with it
                        End Try
                    Next
                    Exec("COMMIT")
                Catch
                    Exec("ROLLBACK")
                    Throw
                End Try
            Finally
                Exec("PRAGMA legacy_alter_table = OFF")
                Exec("PRAGMA foreign_keys = ON")
            End Try
        End Sub

        ''' <summary>Tables with a foreign key that refers to table (other than table itself).</summary>
        Friend Function Referrers(table As String) As List(Of String)
            Dim res As New List(Of String)
            For Each r In Rows("SELECT name FROM sqlite_master WHERE type = 'table' AND name <> @p0", table)
                For Each fk In Rows("PRAGMA foreign_key_list(" & Q(CStr(r(0))) & ")")
                    If String.Equals(CStr(fk(2)), table, StringComparison.OrdinalIgnoreCase) Then res.Add(CStr(r(0))) : Exit For
                Next
            Next
            Return res
        End Function

        ' ------------------------------------------------------------- MySQL column types
        Friend Shared Function MySqlDeclOf(c As Column) As String
            Select Case CInt(c.Type)
                Case 2 : Return "SMALLINT"
                Case 3 : Return "INT"
                Case 4 : Return "FLOAT"
                Case 5 : Return "DOUBLE"
                Case 6 : Return "DECIMAL(19,4)"
                Case 7, 135 : Return "DATETIME"
                Case 133 : Return "DATE"
                Case 134 : Return "TIME"
                Case 11 : Return "TINYINT"
                Case 14, 131 : Return "DECIMAL(" & If(c.Precision > 0, c.Precision, 18) & "," & c.NumericScale & ")"
                Case 16 : Return "TINYINT"
                Case 17 : Return "TINYINT UNSIGNED"
                Case 20 : Return "BIGINT"
                Case 21 : Return "BIGINT UNSIGNED"
                Case 72 : Return "CHAR(38)"
                Case 128, 204, 205 : Return "LONGBLOB"
                Case 201, 203 : Return "LONGTEXT"
                Case Else : Return "VARCHAR(" & If(c.DefinedSize > 0, c.DefinedSize, 255) & ")"
            End Select
        End Function
    End Class

    Friend Class SqliteColumnDef
        Public Name As String
        Public Decl As String = "VARCHAR(255)"
        Public NotNull As Boolean
        Public AutoIncrement As Boolean
        Public DefaultSql As String
        Private _old As String
        Public Property OldName As String
            Get
                Return If(_old, Name)
            End Get
            Set(value As String)
                _old = value
            End Set
        End Property
    End Class

    Friend Class SqliteFkDef
        Public Name As String
        Public Cols As New List(Of String)
        Public RefTable As String
        Public RefCols As New List(Of String)
        Public OnUpdate As String = "NO ACTION"
        Public OnDelete As String = "NO ACTION"
    End Class

    Friend Class SqliteTableDef
        Public Name As String
        Public Columns As New List(Of SqliteColumnDef)
        Public PkCols As New List(Of String)
        Public PkName As String = ""
        Public Fks As New List(Of SqliteFkDef)

        Friend Function CreateSql(tableName As String, cat As Catalog) As String
            Dim parts As New List(Of String)
            For Each c In Columns
                Dim s = cat.Q(c.Name) & " " & c.Decl
                If c.AutoIncrement AndAlso PkCols.Count = 1 AndAlso PkCols(0) = c.Name Then
                    s = cat.Q(c.Name) & " INTEGER PRIMARY KEY AUTOINCREMENT"
                Else
                    If Regex.IsMatch(c.Decl, "CHAR|MEMO|TEXT", RegexOptions.IgnoreCase) Then s &= " COLLATE JET"
                    If c.NotNull Then s &= " NOT NULL"
                    If c.DefaultSql IsNot Nothing Then s &= " DEFAULT " & c.DefaultSql
                End If
                parts.Add(s)
            Next
            If PkCols.Count > 0 AndAlso Not Columns.Any(Function(c) c.AutoIncrement AndAlso PkCols.Count = 1 AndAlso PkCols(0) = c.Name) Then
                parts.Add("CONSTRAINT " & cat.Q(If(PkName <> "", PkName, "PrimaryKey")) & " PRIMARY KEY (" & String.Join(", ", PkCols.Select(Function(x) cat.Q(x))) & ")")
            End If
            For Each fk In Fks
                parts.Add("CONSTRAINT " & cat.Q(fk.Name) & " FOREIGN KEY (" & String.Join(", ", fk.Cols.Select(Function(x) cat.Q(x))) & ") REFERENCES " &
                          cat.Q(fk.RefTable) & " (" & String.Join(", ", fk.RefCols.Select(Function(x) cat.Q(x))) & ") ON UPDATE " & fk.OnUpdate & " ON DELETE " & fk.OnDelete)
            Next
            Return "CREATE TABLE " & cat.Q(tableName) & " (" & String.Join(", ", parts) & ")"
        End Function
    End Class
#End Region

#Region "Tables"
    Public Class Table
        Friend Catalog As Catalog
        Friend Bound As Boolean
        Private _name As String = ""
        Private ReadOnly _columns As Columns
        Private ReadOnly _indexes As Indexes
        Private ReadOnly _keys As KeyCollection
        Private _props As ADODB.Properties
        Friend TypeText As String = "TABLE"

        Public Sub New()
            _columns = New Columns(Me)
            _indexes = New Indexes(Me)
            _keys = New KeyCollection(Me)
        End Sub

        ''' <summary>Setting the name of a stored table renames it.</summary>
        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                If Bound AndAlso value <> _name Then
                    If TypeText = "LINK" Then
                        StubProvider.RenameLink(Catalog.Db, _name, value)
                    ElseIf Catalog.IsServer Then
                        Catalog.Exec("RENAME TABLE " & Catalog.Q(_name) & " TO " & Catalog.Q(value))
                    Else
                        If Catalog.TableExists(value) Then Throw Fail("Das Objekt '" & value & "' ist bereits vorhanden.", StubProvider.DB_E_DUPLICATEID)
                        Catalog.Exec("ALTER TABLE " & Catalog.Q(_name) & " RENAME TO " & Catalog.Q(value))
                    End If
                End If
                _name = value
            End Set
        End Property

        Public ReadOnly Property Type As String
            Get
                Return TypeText
            End Get
        End Property

        ''' <summary>
        ''' In ADOX, a new table's provider properties, such as Jet OLEDB:Create Link, become
        ''' available only after ParentCatalog is set. Here Properties works at any time, and Append
        ''' sets the catalog itself.
        ''' </summary>
        Public Property ParentCatalog As Catalog
            Get
                Return Catalog
            End Get
            Set(value As Catalog)
                Catalog = value
            End Set
        End Property

        Public ReadOnly Property Columns As Columns
            Get
                Return _columns
            End Get
        End Property
        Public ReadOnly Property Indexes As Indexes
            Get
                Return _indexes
            End Get
        End Property
        Public ReadOnly Property Keys As KeyCollection
            Get
                Return _keys
            End Get
        End Property
        Public ReadOnly Property Properties As ADODB.Properties
            Get
                ' A table starts with an empty Properties collection, and only the Jet OLEDB link
                ' entries are ever read, in Tables.Append. ADOX instead fills the collection with
                ' the provider's properties for the table.
                If _props Is Nothing Then _props = New ADODB.Properties()
                Return _props
            End Get
        End Property
    End Class

    Public Class Tables
        Inherits NamedCollection(Of Table)
        Private ReadOnly _cat As Catalog
        Friend Sub New(cat As Catalog)
            _cat = cat
        End Sub

        Protected Overrides Function ItemName(x As Table) As String
            Return x.Name
        End Function

        Protected Overrides Function Load() As List(Of Table)
            Dim res As New List(Of Table)
            Dim sql = If(_cat.IsServer,
                "SELECT TABLE_NAME, TABLE_TYPE FROM information_schema.TABLES WHERE TABLE_SCHEMA = DATABASE() ORDER BY TABLE_NAME",
                "SELECT name, type FROM sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite\_%' ESCAPE '\' ORDER BY name")
            For Each r In _cat.Rows(sql)
                Dim n = CStr(r(0)), t = CStr(r(1)).ToUpperInvariant()
                Dim tt = If(t = "VIEW", "VIEW", If(t.Contains("SYSTEM") OrElse n.StartsWith("MSys", StringComparison.OrdinalIgnoreCase), "SYSTEM TABLE", "TABLE"))
                Dim tb As New Table With {.Catalog = _cat, .TypeText = tt}
                tb.Name = n
                tb.Bound = True
                res.Add(tb)
            Next
            If Not _cat.IsServer Then
                For Each l In StubProvider.Links(_cat.Db)
                    Dim tb As New Table With {.Catalog = _cat, .TypeText = "LINK"}
                    tb.Name = l(0)
                    tb.Bound = True
                    res.Add(tb)
                Next
            End If
            Return res
        End Function

        ''' <summary>Creates the table with its columns (an autoincrement column becomes its key).</summary>
        Public Sub Append(Item As Object)
            Dim t = DirectCast(Item, Table)
            t.Catalog = _cat
            Dim link = t.Properties.ValueOf("Jet OLEDB:Create Link")
            If link IsNot Nothing AndAlso CBool(link) AndAlso Not _cat.IsServer Then
                ' A linked table: the table of another file, read under this name.
                If _cat.TableExists(t.Name) OrElse StubProvider.IsLink(_cat.Db, t.Name) Then Throw Fail("Die Tabelle '" & t.Name & "' ist bereits vorhanden.", StubProvider.DB_E_DUPLICATEID)
                Dim m = Regex.Match(CStr(t.Properties.ValueOf("Jet OLEDB:Link Provider String")), "DATABASE=([^;]+)", RegexOptions.IgnoreCase)
                Dim file = If(m.Success, m.Groups(1).Value.Trim(), "")
                If Not IO.File.Exists(StubProvider.LocalPath(file)) Then Throw Fail("Die Datei '" & file & "' wurde nicht gefunden.")
                Try
                    StubProvider.AddLink(_cat.Db, t.Name, file, CStr(t.Properties.ValueOf("Jet OLEDB:Remote Table Name")))
                Catch ex As DbException
                    Throw Fail(ex.Message)
                End Try
                t.TypeText = "LINK"
                t.Bound = True
                Exit Sub
            End If
            If _cat.TableExists(t.Name) Then Throw Fail("Die Tabelle '" & t.Name & "' ist bereits vorhanden.", StubProvider.DB_E_DUPLICATEID)
            Dim cols = t.Columns.Pending
            If cols.Count = 0 Then Throw Fail("Die Tabelle '" & t.Name & "' hat keine Felder.", StubProvider.DB_E_ERRORSINCOMMAND)
            If _cat.IsServer Then
                ' The server path adds PRIMARY KEY to an autoincrement column. With Jet, ADOX
                ' gives an autoincrement column no key unless one is appended.
                Dim parts = cols.Select(Function(c) _cat.Q(c.Name) & " " & Catalog.MySqlDeclOf(c) & If(c.IsNullable, " NULL", " NOT NULL") &
                                            If(c.IsAutoIncrement, " AUTO_INCREMENT PRIMARY KEY", "")).ToList()
                _cat.Exec("CREATE TABLE " & _cat.Q(t.Name) & " (" & String.Join(", ", parts) & ")")
            Else
                Dim def As New SqliteTableDef With {.Name = t.Name}
                For Each c In cols
                    def.Columns.Add(c.ToDef())
                    ' The first autoincrement column becomes the primary key, named after the
                    ' column. CreateSql turns it into SQLite's INTEGER PRIMARY KEY AUTOINCREMENT.
                    ' With Jet, ADOX creates no key for an autoincrement column on its own.
                    If c.IsAutoIncrement AndAlso def.PkCols.Count = 0 Then def.PkCols.Add(c.Name) : def.PkName = c.Name
                Next
                _cat.Exec(def.CreateSql(t.Name, _cat))
            End If
            t.Bound = True
            ' Only the pending columns are created. Indexes and keys appended to the table before
            ' this call are not created with it, unlike ADOX, which creates them along with the
            ' new table.
            t.Columns.Pending.Clear()
            For Each c In cols
                c.Table = t
            Next
        End Sub

        ''' <summary>Drops a table; one that other tables refer to cannot go, as in Jet.</summary>
        Public Sub Delete(Item As Object)
            Dim t = Me(Item)
            If _cat.IsServer Then
                _cat.Exec("DROP TABLE " & _cat.Q(t.Name))
                Exit Sub
            End If
            If t.Type = "VIEW" Then
                _cat.Exec("DROP VIEW " & _cat.Q(t.Name))
                Exit Sub
            End If
            If t.Type = "LINK" Then
                StubProvider.DropLink(_cat.Db, t.Name)
                Exit Sub
            End If
            Dim refs = _cat.Referrers(t.Name)
            If refs.Count > 0 Then Throw Fail("Die Tabelle '" & t.Name & "' kann nicht gelöscht werden, da sie an einer oder mehreren Beziehungen beteiligt ist (" & String.Join(", ", refs) & ").")
            _cat.Exec("PRAGMA foreign_keys = OFF")
            Try
                _cat.Exec("DROP TABLE " & _cat.Q(t.Name))
            Finally
                _cat.Exec("PRAGMA foreign_keys = ON")
            End Try
        End Sub
    End Class
#End Region

#Region "Columns"
    Public Class Column
        Friend Table As Table
        Private _name As String = ""
        Private _props As ADODB.Properties
        Public Property Type As DataTypeEnum = DataTypeEnum.adVarWChar
        Public Property DefinedSize As Integer
        Public Property Precision As Integer
        Public Property NumericScale As Byte
        Public Property Attributes As ColumnAttributesEnum
        ''' <summary>For a key column: the column it refers to in the related table.</summary>
        Public Property RelatedColumn As String = ""
        Friend AutoIncFromDb As Boolean

        Public Property ParentCatalog As Catalog

        ''' <summary>Setting the name of a stored column renames it.</summary>
        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                If Table IsNot Nothing AndAlso Table.Bound AndAlso value <> _name Then
                    Table.Catalog.Exec("ALTER TABLE " & Table.Catalog.Q(Table.Name) & " RENAME COLUMN " & Table.Catalog.Q(_name) & " TO " & Table.Catalog.Q(value))
                End If
                _name = value
            End Set
        End Property

        Public ReadOnly Property Properties As ADODB.Properties
            Get
                ' The collection holds only these three entries, filled once on first read. "Jet
                ' OLEDB:Allow Zero Length" is fixed at True. In ADOX the Column's Properties hold
                ' the provider's full set, with each value read from the column itself, and
                ' provider properties need ParentCatalog set first.
                If _props Is Nothing Then
                    _props = New ADODB.Properties()
                    _props.Add("Autoincrement", AutoIncFromDb)
                    _props.Add("Nullable", (Attributes And ColumnAttributesEnum.adColNullable) <> 0)
                    _props.Add("Jet OLEDB:Allow Zero Length", True)
                End If
                Return _props
            End Get
        End Property

        Friend ReadOnly Property IsNullable As Boolean
            Get
                Dim p = If(_props Is Nothing, Nothing, _props("Nullable").Value)
                If p IsNot Nothing AndAlso TypeOf p Is Boolean Then Return CBool(p)
                Return (Attributes And ColumnAttributesEnum.adColNullable) <> 0
            End Get
        End Property

        Friend ReadOnly Property IsAutoIncrement As Boolean
            Get
                Dim p = If(_props Is Nothing, Nothing, _props("Autoincrement").Value)
                Return AutoIncFromDb OrElse (p IsNot Nothing AndAlso CBool(p))
            End Get
        End Property

        Friend Function ToDef() As SqliteColumnDef
            Dim d As New SqliteColumnDef With {.Name = _name, .Decl = StubProvider.SqliteDeclOf(Type, DefinedSize, Precision, NumericScale),
                                                .NotNull = Not IsNullable, .AutoIncrement = IsAutoIncrement}
            If Type = DataTypeEnum.adBoolean Then d.NotNull = True : d.DefaultSql = "0"
            Return d
        End Function
    End Class

    Public Class Columns
        Inherits NamedCollection(Of Column)
        Private ReadOnly _table As Table
        Private ReadOnly _key As Key
        Private ReadOnly _index As Index
        Friend ReadOnly Pending As New List(Of Column)

        Friend Sub New(t As Table)
            _table = t
        End Sub
        Friend Sub New(k As Key)
            _key = k
        End Sub
        Friend Sub New(i As Index)
            _index = i
        End Sub

        Protected Overrides Function ItemName(x As Column) As String
            Return x.Name
        End Function

        Protected Overrides Function Load() As List(Of Column)
            If _key IsNot Nothing Then Return _key.ColumnList
            If _index IsNot Nothing Then Return _index.ColumnList
            If Not _table.Bound Then Return Pending
            Dim cat = _table.Catalog
            Dim res As New List(Of Column)
            If cat.IsServer Then
                For Each r In cat.Rows("SELECT COLUMN_NAME, COLUMN_TYPE, IS_NULLABLE, EXTRA FROM information_schema.COLUMNS WHERE TABLE_SCHEMA = DATABASE() AND TABLE_NAME = @p0 ORDER BY ORDINAL_POSITION", _table.Name)
                    res.Add(Make(CStr(r(0)), CStr(r(1)), CStr(r(2)) = "YES", CStr(r(3)).Contains("auto_increment"), True))
                Next
            ElseIf _table.Type <> "TABLE" AndAlso _table.Type <> "SYSTEM TABLE" Then
                For Each r In cat.Rows("PRAGMA table_info(" & cat.Q(_table.Name) & ")")
                    res.Add(Make(CStr(r(1)), If(TypeOf r(2) Is String, CStr(r(2)), ""), CLng(r(3)) = 0, False, False))
                Next
            Else
                Dim def = cat.ReadDef(_table.Name)
                For Each c In def.Columns
                    res.Add(Make(c.Name, c.Decl, Not c.NotNull, c.AutoIncrement, False))
                Next
            End If
            Return res
        End Function

        Private Function Make(name As String, decl As String, nullable As Boolean, auto As Boolean, server As Boolean) As Column
            Dim size, prec, scale As Integer
            Dim t = StubProvider.AdoTypeOf(decl, GetType(String), size, prec, scale, server)
            Dim c As New Column With {.Type = CType(t, DataTypeEnum), .DefinedSize = If(t = 202 OrElse t = 130, size, 0), .Precision = prec,
                                      .NumericScale = CByte(Math.Max(0, scale)), .Attributes = If(nullable, ColumnAttributesEnum.adColNullable, 0),
                                      .AutoIncFromDb = auto, .ParentCatalog = _table.Catalog}
            c.Name = name
            c.Table = _table
            Return c
        End Function

        ''' <summary>Adds a column (a Column, or a name with type and size); on a stored table at once.</summary>
        Public Sub Append(Item As Object, Optional Type As DataTypeEnum = DataTypeEnum.adVarWChar, Optional DefinedSize As Integer = 0)
            Dim c = TryCast(Item, Column)
            If c Is Nothing Then c = New Column With {.Name = CStr(Item), .Type = Type, .DefinedSize = DefinedSize}
            If _key IsNot Nothing Then _key.ColumnList.Add(c) : Exit Sub
            If _index IsNot Nothing Then _index.ColumnList.Add(c) : Exit Sub
            If Not _table.Bound Then
                If Pending.Any(Function(x) String.Equals(x.Name, c.Name, StringComparison.OrdinalIgnoreCase)) Then Throw Fail("Das Feld '" & c.Name & "' ist bereits vorhanden.", StubProvider.DB_E_DUPLICATEID)
                Pending.Add(c)
                Exit Sub
            End If
            Dim cat = _table.Catalog
            If Load().Any(Function(x) String.Equals(x.Name, c.Name, StringComparison.OrdinalIgnoreCase)) Then Throw Fail("Das Feld '" & c.Name & "' ist bereits vorhanden.", StubProvider.DB_E_DUPLICATEID)
            If cat.IsServer Then
                cat.Exec("ALTER TABLE " & cat.Q(_table.Name) & " ADD COLUMN " & cat.Q(c.Name) & " " & Catalog.MySqlDeclOf(c) & If(c.IsNullable, " NULL", " NOT NULL"))
            Else
                Dim d = c.ToDef()
                If d.NotNull AndAlso d.DefaultSql Is Nothing Then
                    ' Jet adds a required column to a table with rows; SQLite needs a default for it
                    d.DefaultSql = If(Regex.IsMatch(d.Decl, "CHAR|MEMO", RegexOptions.IgnoreCase), "''", If(d.Decl = "DATETIME", "'1899-12-30 00:00:00'", "0"))
                End If
                Dim s = cat.Q(d.Name) & " " & d.Decl & If(Regex.IsMatch(d.Decl, "CHAR|MEMO"), " COLLATE JET", "") & If(d.NotNull, " NOT NULL", "") & If(d.DefaultSql IsNot Nothing, " DEFAULT " & d.DefaultSql, "")
                cat.Exec("ALTER TABLE " & cat.Q(_table.Name) & " ADD COLUMN " & s)
            End If
            c.Table = _table
        End Sub

        Public Sub Delete(Item As Object)
            If _table Is Nothing OrElse Not _table.Bound Then
                Pending.Remove(Me(Item))
                Exit Sub
            End If
            Dim c = Me(Item)
            Dim cat = _table.Catalog
            If cat.IsServer Then
                cat.Exec("ALTER TABLE " & cat.Q(_table.Name) & " DROP COLUMN " & cat.Q(c.Name))
            Else
                cat.Rebuild(_table.Name, Sub(def)
                                             def.Columns.RemoveAll(Function(x) String.Equals(x.Name, c.Name, StringComparison.OrdinalIgnoreCase))
                                             def.PkCols.RemoveAll(Function(x) String.Equals(x, c.Name, StringComparison.OrdinalIgnoreCase))
                                             def.Fks.RemoveAll(Function(f) f.Cols.Contains(c.Name))
                                         End Sub)
            End If
        End Sub
    End Class
#End Region

#Region "Indexes"
    Public Class Index
        Public Property Name As String = ""
        Public Property PrimaryKey As Boolean
        Public Property Unique As Boolean
        Friend ReadOnly ColumnList As New List(Of Column)
        Private ReadOnly _columns As Columns

        Public Sub New()
            _columns = New Columns(Me)
        End Sub

        Public ReadOnly Property Columns As Columns
            Get
                Return _columns
            End Get
        End Property
    End Class

    Public Class Indexes
        Inherits NamedCollection(Of Index)
        Private ReadOnly _table As Table
        Private ReadOnly _pending As New List(Of Index)
        Friend Sub New(t As Table)
            _table = t
        End Sub

        Protected Overrides Function ItemName(x As Index) As String
            Return x.Name
        End Function

        Protected Overrides Function Load() As List(Of Index)
            If Not _table.Bound Then Return _pending
            Dim cat = _table.Catalog
            Dim res As New List(Of Index)
            If _table.Type = "VIEW" OrElse _table.Type = "LINK" Then Return res
            If cat.IsServer Then
                For Each g In cat.Rows("SELECT INDEX_NAME, NON_UNIQUE, COLUMN_NAME FROM information_schema.STATISTICS WHERE TABLE_SCHEMA = DATABASE() AND TABLE_NAME = @p0 ORDER BY INDEX_NAME, SEQ_IN_INDEX", _table.Name).GroupBy(Function(r) CStr(r(0)))
                    Dim ix As New Index With {.Name = g.Key, .PrimaryKey = g.Key = "PRIMARY", .Unique = CLng(g.First()(1)) = 0}
                    For Each r In g
                        ix.ColumnList.Add(New Column With {.Name = CStr(r(2))})
                    Next
                    res.Add(ix)
                Next
                Return res
            End If
            Dim def = cat.ReadDef(_table.Name)
            If def.PkCols.Count > 0 Then
                Dim pk As New Index With {.Name = def.PkName, .PrimaryKey = True, .Unique = True}
                pk.ColumnList.AddRange(def.PkCols.Select(Function(x) New Column With {.Name = x}))
                res.Add(pk)
            End If
            For Each r In cat.Rows("PRAGMA index_list(" & cat.Q(def.Name) & ")")
                Dim n = CStr(r(1)), origin = CStr(r(3))
                If origin = "pk" Then Continue For
                Dim shown = If(n.StartsWith(def.Name & ".", StringComparison.OrdinalIgnoreCase), n.Substring(def.Name.Length + 1), n)
                Dim ix As New Index With {.Name = shown, .Unique = CLng(r(2)) <> 0}
                For Each c In cat.Rows("PRAGMA index_info(" & cat.Q(n) & ")")
                    ix.ColumnList.Add(New Column With {.Name = CStr(c(2))})
                Next
                res.Add(ix)
            Next
            Return res
        End Function

        ''' <summary>Creates the index; a primary key is made the table's key.</summary>
        Public Sub Append(Item As Object, Optional Columns As Object = Nothing)
            Dim ix = TryCast(Item, Index)
            If ix Is Nothing Then
                ix = New Index With {.Name = CStr(Item)}
                ' Columns is read as a single column name. ADOX also accepts an array of names
                ' here for an index over several columns.
                If Columns IsNot Nothing Then ix.Columns.Append(CStr(Columns))
            End If
            ' An index appended while the table is still unappended is only held in _pending and
            ' is never created by Tables.Append.
            If Not _table.Bound Then _pending.Add(ix) : Exit Sub
            Dim cat = _table.Catalog
            Dim cols = ix.ColumnList.Select(Function(c) c.Name).ToList()
            If cols.Count = 0 Then Throw Fail("Der Index '" & ix.Name & "' hat keine Felder.")
            If cat.IsServer Then
                If ix.PrimaryKey Then
                    cat.Exec("ALTER TABLE " & cat.Q(_table.Name) & " ADD PRIMARY KEY (" & String.Join(", ", cols.Select(Function(c) cat.Q(c))) & ")")
                Else
                    cat.Exec("CREATE " & If(ix.Unique, "UNIQUE ", "") & "INDEX " & cat.Q(ix.Name) & " ON " & cat.Q(_table.Name) & " (" & String.Join(", ", cols.Select(Function(c) cat.Q(c))) & ")")
                End If
                Exit Sub
            End If
            If ix.PrimaryKey Then
                Dim def = cat.ReadDef(_table.Name)
                If def.PkCols.Count > 0 Then
                    If def.PkCols.SequenceEqual(cols, StringComparer.OrdinalIgnoreCase) Then Exit Sub
                    Throw Fail("Die Tabelle '" & _table.Name & "' hat bereits einen Primärschlüssel.")
                End If
                cat.Rebuild(_table.Name, Sub(d)
                                             d.PkCols = d.Columns.Where(Function(c) cols.Contains(c.Name, StringComparer.OrdinalIgnoreCase)).Select(Function(c) c.Name).ToList()
                                             d.PkName = ix.Name
                                             For Each c In d.Columns.Where(Function(x) d.PkCols.Contains(x.Name))
                                                 c.NotNull = True
                                             Next
                                         End Sub)
            Else
                cat.Exec("CREATE " & If(ix.Unique, "UNIQUE ", "") & "INDEX " & cat.Q(_table.Name & "." & ix.Name) & " ON " & cat.Q(_table.Name) &
                         " (" & String.Join(", ", cols.Select(Function(c) cat.Q(c))) & ")")
            End If
        End Sub

        Public Sub Delete(Item As Object)
            Dim ix = Me(Item)
            Dim cat = _table.Catalog
            If cat.IsServer Then
                cat.Exec(If(ix.PrimaryKey, "ALTER TABLE " & cat.Q(_table.Name) & " DROP PRIMARY KEY", "DROP INDEX " & cat.Q(ix.Name) & " ON " & cat.Q(_table.Name)))
            ElseIf ix.PrimaryKey Then
                cat.Rebuild(_table.Name, Sub(d) d.PkCols.Clear())
            Else
                cat.Exec("DROP INDEX " & cat.Q(_table.Name & "." & ix.Name))
            End If
        End Sub
    End Class
#End Region

#Region "Keys"
    Public Class Key
        Public Property Name As String = ""
        Public Property Type As KeyTypeEnum = KeyTypeEnum.adKeyPrimary
        Public Property RelatedTable As String = ""
        Public Property DeleteRule As RuleEnum = RuleEnum.adRINone
        Public Property UpdateRule As RuleEnum = RuleEnum.adRINone
        Friend ReadOnly ColumnList As New List(Of Column)
        Private ReadOnly _columns As Columns

        Public Sub New()
            _columns = New Columns(Me)
        End Sub

        Public ReadOnly Property Columns As Columns
            Get
                Return _columns
            End Get
        End Property
    End Class

    ''' <summary>ADOX's Keys collection (named so that it does not hide Windows Forms' Keys in files
    ''' that import ADOX).</summary>
    Public Class KeyCollection
        Inherits NamedCollection(Of Key)
        Private ReadOnly _table As Table
        Friend Sub New(t As Table)
            _table = t
        End Sub

        Protected Overrides Function ItemName(x As Key) As String
            Return x.Name
        End Function

        Private Shared Function Rule(s As String) As RuleEnum
            Select Case s.ToUpperInvariant()
                Case "CASCADE" : Return RuleEnum.adRICascade
                Case "SET NULL" : Return RuleEnum.adRISetNull
                Case "SET DEFAULT" : Return RuleEnum.adRISetDefault
                Case Else : Return RuleEnum.adRINone
            End Select
        End Function

        Private Shared Function RuleSql(r As RuleEnum) As String
            Select Case r
                Case RuleEnum.adRICascade : Return "CASCADE"
                Case RuleEnum.adRISetNull : Return "SET NULL"
                Case RuleEnum.adRISetDefault : Return "SET DEFAULT"
                Case Else : Return "NO ACTION"
            End Select
        End Function

        Protected Overrides Function Load() As List(Of Key)
            Dim res As New List(Of Key)
            ' Keys appended to a table before it is appended are not held anywhere, so this list
            ' stays empty until the table is stored. ADOX keeps such keys and creates them with
            ' the table.
            If Not _table.Bound Then Return res
            If _table.Type = "VIEW" OrElse _table.Type = "LINK" Then Return res
            Dim cat = _table.Catalog
            If cat.IsServer Then
                For Each g In cat.Rows("SELECT k.CONSTRAINT_NAME, k.COLUMN_NAME, k.REFERENCED_TABLE_NAME, k.REFERENCED_COLUMN_NAME, r.UPDATE_RULE, r.DELETE_RULE " &
                                       "FROM information_schema.KEY_COLUMN_USAGE k LEFT JOIN information_schema.REFERENTIAL_CONSTRAINTS r ON r.CONSTRAINT_SCHEMA = k.CONSTRAINT_SCHEMA AND r.CONSTRAINT_NAME = k.CONSTRAINT_NAME " &
                                       "WHERE k.TABLE_SCHEMA = DATABASE() AND k.TABLE_NAME = @p0 ORDER BY k.CONSTRAINT_NAME, k.ORDINAL_POSITION", _table.Name).GroupBy(Function(r) CStr(r(0)))
                    Dim first = g.First()
                    Dim k As New Key With {.Name = g.Key}
                    If first(2) IsNot DBNull.Value Then
                        k.Type = KeyTypeEnum.adKeyForeign : k.RelatedTable = CStr(first(2))
                        k.UpdateRule = Rule(CStr(first(4))) : k.DeleteRule = Rule(CStr(first(5)))
                    Else
                        k.Type = If(g.Key = "PRIMARY", KeyTypeEnum.adKeyPrimary, KeyTypeEnum.adKeyUnique)
                    End If
                    For Each r In g
                        k.ColumnList.Add(New Column With {.Name = CStr(r(1)), .RelatedColumn = If(r(3) Is DBNull.Value, "", CStr(r(3)))})
                    Next
                    res.Add(k)
                Next
                Return res
            End If
            Dim def = cat.ReadDef(_table.Name)
            If def.PkCols.Count > 0 Then
                Dim pk As New Key With {.Name = def.PkName, .Type = KeyTypeEnum.adKeyPrimary}
                pk.ColumnList.AddRange(def.PkCols.Select(Function(x) New Column With {.Name = x}))
                res.Add(pk)
            End If
            For Each fk In def.Fks
                Dim k As New Key With {.Name = fk.Name, .Type = KeyTypeEnum.adKeyForeign, .RelatedTable = cat.RealName(fk.RefTable),
                                       .UpdateRule = Rule(fk.OnUpdate), .DeleteRule = Rule(fk.OnDelete)}
                For i = 0 To fk.Cols.Count - 1
                    k.ColumnList.Add(New Column With {.Name = fk.Cols(i), .RelatedColumn = If(i < fk.RefCols.Count, fk.RefCols(i), "")})
                Next
                res.Add(k)
            Next
            Return res
        End Function

        ''' <summary>Adds a key; a foreign key is checked as Jet checks a relation (a unique key on
        ''' the related columns, no rows without a related row) and then enforced.</summary>
        Public Sub Append(Item As Object, Optional Type As KeyTypeEnum = KeyTypeEnum.adKeyPrimary, Optional Column As Object = Nothing,
                          Optional RelatedTable As String = "", Optional RelatedColumn As String = "")
            Dim k = TryCast(Item, Key)
            If k Is Nothing Then
                k = New Key With {.Name = CStr(Item), .Type = Type, .RelatedTable = RelatedTable}
                If Column IsNot Nothing Then
                    ' Column is read as a single name, and RelatedColumn is set on that one column
                    ' only. ADOX also accepts an array of column names for a key over several
                    ' columns.
                    k.Columns.Append(CStr(Column))
                    k.ColumnList(0).RelatedColumn = RelatedColumn
                End If
            End If
            Dim cat = _table.Catalog
            If Load().Any(Function(x) String.Equals(x.Name, k.Name, StringComparison.OrdinalIgnoreCase)) Then Throw Fail("Dieser Schlüssel existiert bereits.", StubProvider.E_FAIL)
            Dim cols = k.ColumnList.Select(Function(c) c.Name).ToList()
            If k.Type <> KeyTypeEnum.adKeyForeign Then
                Dim ix As New Index With {.Name = k.Name, .PrimaryKey = k.Type = KeyTypeEnum.adKeyPrimary, .Unique = True}
                ix.ColumnList.AddRange(k.ColumnList)
                _table.Indexes.Append(ix)
                Exit Sub
            End If
            If Not cat.TableExists(k.RelatedTable) Then Throw Fail("Die Tabelle '" & k.RelatedTable & "' wurde nicht gefunden.", StubProvider.DB_E_NOTABLE)
            Dim refCols = k.ColumnList.Select(Function(c) If(c.RelatedColumn <> "", c.RelatedColumn, c.Name)).ToList()
            If cat.IsServer Then
                cat.Exec("ALTER TABLE " & cat.Q(_table.Name) & " ADD CONSTRAINT " & cat.Q(k.Name) & " FOREIGN KEY (" & String.Join(", ", cols.Select(Function(c) cat.Q(c))) &
                         ") REFERENCES " & cat.Q(k.RelatedTable) & " (" & String.Join(", ", refCols.Select(Function(c) cat.Q(c))) & ") ON UPDATE " & RuleSql(k.UpdateRule) & " ON DELETE " & RuleSql(k.DeleteRule))
                Exit Sub
            End If
            Dim parent = New Table With {.Catalog = cat}
            parent.Name = cat.RealName(k.RelatedTable)
            parent.Bound = True
            Dim uniqueOnRef = parent.Indexes.Cast(Of Index)().Any(Function(ix) (ix.PrimaryKey OrElse ix.Unique) AndAlso
                                  ix.ColumnList.Select(Function(c) c.Name).SequenceEqual(refCols, StringComparer.OrdinalIgnoreCase))
            If Not uniqueOnRef Then Throw Fail("Für das referenzierte Feld der Haupttabelle '" & k.RelatedTable & "' wurde kein eindeutiger Index gefunden.")
            Dim orphans = cat.Rows("SELECT count(*) FROM " & cat.Q(_table.Name) & " c WHERE " & String.Join(" AND ", cols.Select(Function(x) "c." & cat.Q(x) & " IS NOT NULL")) &
                                   " AND NOT EXISTS (SELECT 1 FROM " & cat.Q(parent.Name) & " p WHERE " &
                                   String.Join(" AND ", cols.Select(Function(x, i) "p." & cat.Q(refCols(i)) & " = c." & cat.Q(x))) & ")")
            If CLng(orphans(0)(0)) > 0 Then Throw Fail("Die Beziehung kann nicht erstellt werden: Daten in der Tabelle '" & _table.Name & "' verletzen die referentielle Integrität.", -2147217903)
            cat.Rebuild(_table.Name, Sub(d) d.Fks.Add(New SqliteFkDef With {.Name = k.Name, .Cols = cols, .RefTable = parent.Name, .RefCols = refCols,
                                                                           .OnUpdate = RuleSql(k.UpdateRule), .OnDelete = RuleSql(k.DeleteRule)}))
        End Sub

        Public Sub Delete(Item As Object)
            Dim k = Me(Item)
            Dim cat = _table.Catalog
            If cat.IsServer Then
                cat.Exec("ALTER TABLE " & cat.Q(_table.Name) & If(k.Type = KeyTypeEnum.adKeyForeign, " DROP FOREIGN KEY ", " DROP INDEX ") & cat.Q(k.Name))
            ElseIf k.Type = KeyTypeEnum.adKeyForeign Then
                cat.Rebuild(_table.Name, Sub(d) d.Fks.RemoveAll(Function(f) String.Equals(f.Name, k.Name, StringComparison.OrdinalIgnoreCase)))
            Else
                _table.Indexes.Delete(k.Name)
            End If
        End Sub
    End Class
#End Region

#Region "Views and Procedures"
    ''' <summary>A stored query: its name and its Access text in a Command.</summary>
    Public Class View
        Public Property Name As String = ""
        Public Property Command As Object
    End Class

    Public Class Procedure
        Public Property Name As String = ""
        Public Property Command As Object
    End Class

    Friend Module StoredQueries
        Friend Const Marker As String = "/*ACCESS:"

        ''' <summary>The Access text kept in a view's SQL, or the view's SQL itself.</summary>
        Friend Function AccessTextOf(sql As String) As String
            Dim i = sql.IndexOf(Marker, StringComparison.Ordinal)
            If i < 0 Then
                Dim m = Regex.Match(sql, "\bAS\s+(.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                Return If(m.Success, m.Groups(1).Value, sql)
            End If
            Dim j = sql.IndexOf("*/", i, StringComparison.Ordinal)
            Return Encoding.UTF8.GetString(Convert.FromBase64String(sql.Substring(i + Marker.Length, j - i - Marker.Length)))
        End Function

        Friend Function IsSelect(sql As String) As Boolean
            Return Regex.IsMatch(sql, "^\s*\(?\s*SELECT\b", RegexOptions.IgnoreCase) AndAlso Not Regex.IsMatch(sql, "\bINTO\b\s+[\[\w]", RegexOptions.IgnoreCase)
        End Function

        Friend Function CommandOf(text As String) As ADODB.Command
            Return New ADODB.Command With {.CommandText = text}
        End Function

        ''' <summary>Keeps a query among the procedures, in the system table Jet lists them from.</summary>
        Friend Sub StoreProcedure(cat As Catalog, name As String, text As String)
            cat.Exec("CREATE TABLE IF NOT EXISTS MSysProcedures (Name VARCHAR(64) COLLATE JET PRIMARY KEY, SQL MEMO)")
            cat.Exec("INSERT INTO MSysProcedures (Name, SQL) VALUES (@p0, @p1)", name, text)
        End Sub

        Friend Function QueryExists(cat As Catalog, name As String) As Boolean
            If cat.TableExists(name) Then Return True
            If cat.IsServer Then Return False
            Return cat.TableExists("MSysProcedures") AndAlso cat.Rows("SELECT 1 FROM MSysProcedures WHERE Name = @p0", name).Count > 0
        End Function

        ''' <summary>Stores a query as Jet does: a select query as a view, others as procedures.</summary>
        Friend Sub AppendQuery(cat As Catalog, name As String, command As Object, asView As Boolean)
            Dim text = If(TypeOf command Is String, CStr(command), CStr(CType(command, ADODB._Command).CommandText))
            text = text.Trim().TrimEnd(";"c)
            If QueryExists(cat, name) Then Throw Fail("Das Objekt '" & name & "' ist bereits vorhanden.", StubProvider.DB_E_DUPLICATEID)
            If cat.IsServer Then
                cat.Exec("CREATE VIEW " & cat.Q(name) & " AS " & text)
            ElseIf IsSelect(text) Then
                Dim native = StubProvider.ToNativeSql(text, cat.Db)
                cat.Exec("CREATE VIEW " & cat.Q(name) & " AS " & Marker & Convert.ToBase64String(Encoding.UTF8.GetBytes(text)) & "*/ " & native)
                Try
                    ' Jet checks a query when it is saved; SQLite only when it is used.
                    cat.Rows("SELECT * FROM " & cat.Q(name) & " LIMIT 0")
                Catch ex As DbException
                    cat.Exec("DROP VIEW " & cat.Q(name))
                    If Not ex.Message.Contains("no such column") Then Throw Fail(ex.Message, StubProvider.DB_E_ERRORSINCOMMAND)
                    ' A name that is no field is a parameter to Jet (REFDATE and the like): a
                    ' parameter query, which Jet keeps among the procedures.
                    StoreProcedure(cat, name, text)
                End Try
            ElseIf asView Then
                Throw Fail("Die Abfrage '" & name & "' ist keine Auswahlabfrage.", StubProvider.DB_E_ERRORSINCOMMAND)
            Else
                StoreProcedure(cat, name, text)
            End If
        End Sub
    End Module

    Public Class Views
        Inherits NamedCollection(Of View)
        Private ReadOnly _cat As Catalog
        Friend Sub New(cat As Catalog)
            _cat = cat
        End Sub
        Protected Overrides Function ItemName(x As View) As String
            Return x.Name
        End Function
        Protected Overrides Function Load() As List(Of View)
            Dim res As New List(Of View)
            Dim sql = If(_cat.IsServer, "SELECT TABLE_NAME, VIEW_DEFINITION FROM information_schema.VIEWS WHERE TABLE_SCHEMA = DATABASE() ORDER BY TABLE_NAME",
                                        "SELECT name, sql FROM sqlite_master WHERE type = 'view' ORDER BY name")
            For Each r In _cat.Rows(sql)
                res.Add(New View With {.Name = CStr(r(0)), .Command = CommandOf(If(_cat.IsServer, CStr(r(1)), AccessTextOf(CStr(r(1)))))})
            Next
            Return res
        End Function
        Public Sub Append(Name As String, Command As Object)
            AppendQuery(_cat, Name, Command, True)
        End Sub
        Public Sub Delete(Item As Object)
            Dim v = Me(Item)
            _cat.Exec("DROP VIEW " & _cat.Q(v.Name))
        End Sub
    End Class

    Public Class Procedures
        Inherits NamedCollection(Of Procedure)
        Private ReadOnly _cat As Catalog
        Friend Sub New(cat As Catalog)
            _cat = cat
        End Sub
        Protected Overrides Function ItemName(x As Procedure) As String
            Return x.Name
        End Function
        Protected Overrides Function Load() As List(Of Procedure)
            Dim res As New List(Of Procedure)
            If _cat.IsServer Then
                For Each r In _cat.Rows("SELECT ROUTINE_NAME, ROUTINE_DEFINITION FROM information_schema.ROUTINES WHERE ROUTINE_SCHEMA = DATABASE() ORDER BY ROUTINE_NAME")
                    res.Add(New Procedure With {.Name = CStr(r(0)), .Command = CommandOf(If(r(1) Is DBNull.Value, "", CStr(r(1))))})
                Next
            ElseIf _cat.TableExists("MSysProcedures") Then
                For Each r In _cat.Rows("SELECT Name, SQL FROM MSysProcedures ORDER BY Name")
                    res.Add(New Procedure With {.Name = CStr(r(0)), .Command = CommandOf(CStr(r(1)))})
                Next
            End If
            Return res
        End Function
        Public Sub Append(Name As String, Command As Object)
            AppendQuery(_cat, Name, Command, False)
        End Sub
        Public Sub Delete(Item As Object)
            Dim p = Me(Item)
            If _cat.IsServer Then
                _cat.Exec("DROP PROCEDURE " & _cat.Q(p.Name))
            Else
                _cat.Exec("DELETE FROM MSysProcedures WHERE Name = @p0", p.Name)
            End If
        End Sub
    End Class
#End Region

End Namespace
