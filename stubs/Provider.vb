' Stands in for the OLE DB providers behind ADO, ADOX and OleDb on Windows: the Jet/ACE engine
' (Microsoft.Jet.OLEDB.4.0, Microsoft.ACE.OLEDB.12.0) for .mdb/.accdb files, which here is a SQLite
' file at the same path through Mono.Data.Sqlite; MSDASQL with the MySQL ODBC driver, which here
' is MySql.Data on the server; and Jet/ACE's Excel driver, which here is an in-memory SQLite
' database filled from the workbook. ADODB, ADOX and the OleDb stand-in share this one mapping.
' Jet's SQL is turned into SQLite's (ToNativeSql, with the VB functions Access SQL calls as SQLite
' functions); Jet's database password, linked tables and stored action queries are kept in the
' system tables MSysAccessStorage, MSysLinks and MSysProcedures of the file.
Imports System.Data.Common
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite
Imports MySql.Data.MySqlClient

''' <summary>
''' OpenStubConnection reads the connection string with ParseConnectionString. It returns one of
''' three things: a MySqlConnection for a server string, an in-memory SQLite copy of a workbook, or
''' a SQLite file. For a file it first checks the stored password hash and then re-creates the
''' temporary views of its links. EnsureFunctions runs on every file or workbook open and registers,
''' once, each SqliteFunction subclass in the assembly that carries the attribute, so the JET
''' collation and the VB functions exist before any such SQL runs. ExecuteJetStatement runs
''' make-table queries and link drops itself, using ToNativeSql for their clauses. ToNativeSql hides
''' literals and bracketed names behind numbered control-character markers while it rewrites, then
''' puts them back, and ToDbValue, ToSql, FromSql and ConvertValue carry values between Jet's forms
''' and what SQLite stores.
''' </summary>
Friend Module StubProvider
    ''' <summary>HRESULTs the program tests (Err.Number / ex.HResult).</summary>
    Friend Const E_FAIL As Integer = -2147467259                 ' 0x80004005, also "key exists"
    Friend Const DB_SEC_E_AUTH_FAILED As Integer = -2147217843   ' 0x80040E4D, wrong password
    Friend Const DB_E_DUPLICATEID As Integer = -2147217816       ' 0x80040E68, object exists
    Friend Const DB_E_NOTABLE As Integer = -2147217865           ' 0x80040E37, no such table
    Friend Const DB_E_ERRORSINCOMMAND As Integer = -2147217900   ' 0x80040E14, syntax error

    Private ReadOnly JetDateFormat As String = "yyyy-MM-dd HH:mm:ss"
    Private Registered As Boolean

    ''' <summary>The connection-string parts, keys in lower case without blanks, values unquoted.</summary>
    Friend Function ParseConnectionString(connectionString As String) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim part As New StringBuilder, quote As Char = Nothing, brace As Integer = 0
        Dim parts As New List(Of String)
        For Each ch As Char In If(connectionString, "")
            If quote <> Nothing Then
                If ch = quote Then quote = Nothing
                part.Append(ch)
            ElseIf ch = "'"c OrElse ch = """"c Then
                quote = ch : part.Append(ch)
            ElseIf ch = "{"c Then
                brace += 1 : part.Append(ch)
            ElseIf ch = "}"c Then
                brace -= 1 : part.Append(ch)
            ElseIf ch = ";"c AndAlso brace = 0 Then
                parts.Add(part.ToString()) : part.Clear()
            Else
                part.Append(ch)
            End If
        Next
        parts.Add(part.ToString())
        For Each p In parts
            Dim eq = p.IndexOf("="c)
            If eq < 0 Then Continue For
            Dim k = Regex.Replace(p.Substring(0, eq), "\s+", " ").Trim().ToLowerInvariant()
            Dim v = p.Substring(eq + 1).Trim()
            If v.Length >= 2 AndAlso (v(0) = "'"c OrElse v(0) = """"c) AndAlso v(v.Length - 1) = v(0) Then v = v.Substring(1, v.Length - 2)
            d(k) = v
        Next
        Return d
    End Function

    ''' <summary>A Windows path as the program builds it, as a path of this machine.</summary>
    Friend Function LocalPath(p As String) As String
        p = If(p, "").Trim().Replace("\"c, "/"c)
        If Regex.IsMatch(p, "^[A-Za-z]:/") Then p = p.Substring(2)
        If File.Exists(p) OrElse Directory.Exists(p) Then Return p
        ' MONO_IOMAP also ignores case; the native SQLite library does not, so look it up.
        Dim dir = "/"
        For Each seg In p.Split({"/"c}, StringSplitOptions.RemoveEmptyEntries)
            Dim nextPath = Path.Combine(dir, seg)
            If Not (File.Exists(nextPath) OrElse Directory.Exists(nextPath)) AndAlso Directory.Exists(dir) Then
                Dim hit = Directory.GetFileSystemEntries(dir).FirstOrDefault(Function(x) String.Equals(Path.GetFileName(x), seg, StringComparison.OrdinalIgnoreCase))
                If hit IsNot Nothing Then nextPath = hit
            End If
            dir = nextPath
        Next
        Return If(p.StartsWith("/"), dir, p)
    End Function

    ''' <summary>The file a Jet/ACE/Excel connection string names, "" for a server.</summary>
    Friend Function FilePathOf(connectionString As String) As String
        Dim cs = ParseConnectionString(connectionString)
        Dim ds As String = Nothing
        If cs.TryGetValue("data source", ds) Then Return LocalPath(ds)
        Return ""
    End Function

    Friend Function IsServerString(connectionString As String) As Boolean
        Dim cs = ParseConnectionString(connectionString)
        Return cs.ContainsKey("server") OrElse If(cs.ContainsKey("provider"), cs("provider"), "").StartsWith("MSDASQL", StringComparison.OrdinalIgnoreCase)
    End Function

    Friend Function IsSqlite(conn As DbConnection) As Boolean
        Return TypeOf conn Is SqliteConnection
    End Function

    Friend Function IsMySql(conn As DbConnection) As Boolean
        Return TypeOf conn Is MySqlConnection
    End Function

    ''' <summary>
    ''' Opens the database the connection string names: the server for MSDASQL, the SQLite file for
    ''' Jet/ACE (missing file fails as Jet does unless create), an in-memory copy of an Excel workbook.
    ''' </summary>
    Friend Function OpenStubConnection(connectionString As String, Optional create As Boolean = False) As DbConnection
        Dim cs = ParseConnectionString(connectionString)
        If IsServerString(connectionString) Then
            Dim b As New MySqlConnectionStringBuilder()
            b.Server = Value(cs, "server")
            If Value(cs, "port") <> "" Then b.Port = CUInt(Value(cs, "port"))
            If Value(cs, "database") <> "" AndAlso Not create Then b.Database = Value(cs, "database")
            b.UserID = If(Value(cs, "user"), Value(cs, "uid"))
            b.Password = If(Value(cs, "pwd") <> "", Value(cs, "pwd"), Value(cs, "password"))
            b.CharacterSet = "utf8mb4"
            b.ConvertZeroDateTime = True
            b.TreatTinyAsBoolean = False
            b.AllowUserVariables = True
            Dim conn As New MySqlConnection(b.ConnectionString)
            Try
                conn.Open()
            Catch ex As MySqlException
                Throw New COMException("[MySQL][ODBC 8.0(w) Driver]" & ex.Message, E_FAIL)
            End Try
            If create Then
                Using cmd = conn.CreateCommand()
                    cmd.CommandText = "CREATE DATABASE `" & Value(cs, "database").Replace("`", "``") & "`"
                    cmd.ExecuteNonQuery()
                End Using
                conn.ChangeDatabase(Value(cs, "database"))
            End If
            Return conn
        End If

        Dim file = FilePathOf(connectionString)
        Dim ext = Path.GetExtension(file).ToLowerInvariant()
        Dim props = Value(cs, "extended properties")
        EnsureFunctions()
        If ext = ".xls" OrElse ext = ".xlsx" OrElse props.StartsWith("Excel", StringComparison.OrdinalIgnoreCase) Then
            If Not IO.File.Exists(file) Then Throw New COMException("Die Datei '" & file & "' wurde nicht gefunden.", E_FAIL)
            Return OpenWorkbook(file)
        End If

        If Not IO.File.Exists(file) Then
            If Not create Then Throw New COMException("Die Datei '" & Value(cs, "data source") & "' wurde nicht gefunden.", E_FAIL)
            If Not Directory.Exists(Path.GetDirectoryName(Path.GetFullPath(file))) Then Throw New COMException("Der Pfad '" & file & "' ist ungültig.", E_FAIL)
        ElseIf create Then
            Throw New COMException("Die Datenbank ist bereits vorhanden.", E_FAIL)
        End If
        ' A file with the read-only attribute opens read-only, as Jet opens it for every user
        ' (root could otherwise write it here).
        Dim ro = Not create AndAlso (IO.File.GetAttributes(file) And FileAttributes.ReadOnly) <> 0
        Dim sc As New SqliteConnection("Data Source=" & file & ";Version=3;Default Timeout=30;" & If(ro, "Read Only=True;", ""))
        sc.Open()
        Execute(sc, "PRAGMA foreign_keys = ON")
        If Not create Then
            ' The "Database Password" of Jet: checked against the one ALTER DATABASE PASSWORD stored.
            Dim stored = StoredPassword(sc)
            If stored <> "" AndAlso stored <> PasswordHash(Value(cs, "jet oledb:database password")) Then
                sc.Close()
                Throw New COMException("Kein gültiges Kennwort.", DB_SEC_E_AUTH_FAILED)
            End If
            AttachLinks(sc)
        End If
        Return sc
    End Function

    Private Function Value(cs As Dictionary(Of String, String), key As String) As String
        Dim v As String = Nothing
        Return If(cs.TryGetValue(key, v), v, "")
    End Function

    Private Function OpenWorkbook(file As String) As DbConnection
        Dim ds As DataSet = ExcelStubFiles.ReadWorkbook(file)
        ' Jet's Excel driver writes INSERT and UPDATE back to the workbook and refuses DELETE.
        ' Here all rows live in a memory database, so every change, deletes included, is accepted
        ' and is gone when the connection closes.
        Dim sc As New SqliteConnection("Data Source=:memory:;Version=3;")
        sc.Open()
        For Each t As DataTable In ds.Tables
            Dim cols = t.Columns.Cast(Of DataColumn)().ToList()
            If cols.Count = 0 Then Continue For
            Dim name = "[" & t.TableName & "$]"
            Execute(sc, "CREATE TABLE " & name & " (" & String.Join(", ", cols.Select(Function(c) "[" & c.ColumnName & "] " & SqliteTypeOfNet(c.DataType))) & ")")
            Using tx = sc.BeginTransaction()
                For Each r As DataRow In t.Rows
                    Using cmd = sc.CreateCommand()
                        cmd.CommandText = "INSERT INTO " & name & " VALUES (" & String.Join(", ", cols.Select(Function(c, i) "@p" & i)) & ")"
                        For i = 0 To cols.Count - 1
                            cmd.Parameters.Add(New SqliteParameter("@p" & i, ToDbValue(r(i), sc)))
                        Next
                        cmd.ExecuteNonQuery()
                    End Using
                Next
                tx.Commit()
            End Using
        Next
        Return sc
    End Function

    Private Function SqliteTypeOfNet(t As Type) As String
        If t Is GetType(Double) OrElse t Is GetType(Single) Then Return "DOUBLE"
        If t Is GetType(Decimal) Then Return "CURRENCY"
        If t Is GetType(Integer) OrElse t Is GetType(Long) OrElse t Is GetType(Short) OrElse t Is GetType(Byte) Then Return "INTEGER"
        If t Is GetType(Boolean) Then Return "BIT"
        If t Is GetType(DateTime) Then Return "DATETIME"
        Return "VARCHAR(255)"
    End Function

    Friend Sub Execute(conn As DbConnection, sql As String)
        Using cmd = conn.CreateCommand()
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Friend Function Scalar(conn As DbConnection, sql As String, ParamArray values() As Object) As Object
        Using cmd = NewCommand(conn, sql, Nothing, values)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>A command on conn with @p0, @p1 ... bound to values (converted for the engine).</summary>
    Friend Function NewCommand(conn As DbConnection, sql As String, Optional tx As DbTransaction = Nothing, Optional values() As Object = Nothing) As DbCommand
        Dim cmd = conn.CreateCommand()
        cmd.CommandText = sql
        cmd.Transaction = tx
        If values IsNot Nothing Then
            For i = 0 To values.Length - 1
                Dim p = cmd.CreateParameter()
                p.ParameterName = "@p" & i
                p.Value = ToDbValue(values(i), conn)
                cmd.Parameters.Add(p)
            Next
        End If
        Return cmd
    End Function

    Friend Function NewDataAdapter(cmd As DbCommand) As DbDataAdapter
        If TypeOf cmd Is MySqlCommand Then Return New MySqlDataAdapter(DirectCast(cmd, MySqlCommand))
        Return New SqliteDataAdapter(DirectCast(cmd, SqliteCommand))
    End Function

    Friend Function NewCommandBuilder(adapter As DbDataAdapter) As DbCommandBuilder
        If TypeOf adapter Is MySqlDataAdapter Then Return New MySqlCommandBuilder(DirectCast(adapter, MySqlDataAdapter))
        Return New SqliteCommandBuilder(DirectCast(adapter, SqliteDataAdapter))
    End Function

    ''' <summary>A value as the engine stores it: on SQLite dates as text yyyy-MM-dd HH:mm:ss,
    ''' True as -1 as Jet does, decimals as doubles.</summary>
    Friend Function ToDbValue(v As Object, conn As DbConnection) As Object
        If v Is Nothing Then Return DBNull.Value
        If Not IsSqlite(conn) Then Return v
        If TypeOf v Is DateTime Then Return DirectCast(v, DateTime).ToString(JetDateFormat, CultureInfo.InvariantCulture)
        If TypeOf v Is Boolean Then Return If(DirectCast(v, Boolean), -1, 0)
        ' Jet keeps Currency as an exact scaled integer, while a Decimal sent here becomes a
        ' double, so sums over such columns can carry binary rounding that Jet's would not.
        If TypeOf v Is Decimal OrElse TypeOf v Is Single Then Return Convert.ToDouble(v)
        Return v
    End Function

    Friend Function QuoteName(name As String, conn As DbConnection) As String
        If IsMySql(conn) Then Return "`" & name.Replace("`", "``") & "`"
        Return """" & name.Replace("""", """""") & """"
    End Function

    ' ---------------------------------------------------------------------------------------
    ' Access SQL -> SQLite SQL
    ' ---------------------------------------------------------------------------------------

    ''' <summary>
    ''' The Access SQL the program sends turned into SQLite's form; MySQL gets it unchanged (the
    ''' program converts for the server itself). String literals and [names] stay as they are.
    ''' </summary>
    Friend Function ToNativeSql(sql As String, conn As DbConnection) As String
        If sql Is Nothing OrElse Not IsSqlite(conn) Then Return sql
        Dim xtab = Regex.Match(sql, "^\s*TRANSFORM\s+(?<agg>.+?)\s+(?<sel>SELECT\s.+?)\s+PIVOT\s+(?<piv>.+?)\s*;?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If xtab.Success Then sql = CrosstabToSelect(xtab, conn)
        Dim lits As New List(Of String)
        Dim code As New StringBuilder
        Dim i = 0
        While i < sql.Length
            Dim ch = sql(i)
            If ch = "'"c OrElse ch = """"c Then
                Dim j = i + 1, sb As New StringBuilder
                While j < sql.Length
                    If sql(j) = ch Then
                        If j + 1 < sql.Length AndAlso sql(j + 1) = ch Then
                            sb.Append(ch) : j += 2 : Continue While
                        End If
                        Exit While
                    End If
                    sb.Append(sql(j)) : j += 1
                End While
                lits.Add("'" & sb.ToString().Replace("'", "''") & "'")
                code.Append(ChrW(1) & (lits.Count - 1) & ChrW(1))
                i = j + 1
            ElseIf ch = "["c Then
                Dim j = sql.IndexOf("]"c, i)
                If j < 0 Then j = sql.Length - 1
                lits.Add(sql.Substring(i, j - i + 1))
                code.Append(ChrW(2) & (lits.Count - 1) & ChrW(2))
                i = j + 1
            ElseIf ch = "#"c Then
                Dim j = sql.IndexOf("#"c, i + 1)
                Dim d As DateTime
                If j > i AndAlso TryAccessDate(sql.Substring(i + 1, j - i - 1), d) Then
                    lits.Add("'" & d.ToString(JetDateFormat, CultureInfo.InvariantCulture) & "'")
                    code.Append(ChrW(1) & (lits.Count - 1) & ChrW(1))
                    i = j + 1
                Else
                    code.Append(ch) : i += 1
                End If
            Else
                code.Append(ch) : i += 1
            End If
        End While

        Dim s = code.ToString()
        Const Opt = RegexOptions.IgnoreCase
        Dim ident = "(?:\x02\d+\x02|[\w\.]+)"
        s = Regex.Replace(s, "\bDISTINCTROW\b\s*", "", Opt)
        s = Regex.Replace(s, "^\s*DELETE\s+(?:" & ident & "\.)?\*\s+FROM\b", "DELETE FROM", Opt)
        ' SELECT TOP n ... -> SELECT ... LIMIT n
        Dim top = Regex.Match(s, "^(\s*SELECT\s+(?:DISTINCT\s+)?)TOP\s+(\d+)\s+(?!PERCENT)", Opt)
        ' Jet's TOP n also returns rows that tie with the last one under ORDER BY, while LIMIT n
        ' stops at exactly n. A TOP n PERCENT fails this regex and stays in the text, which SQLite
        ' rejects as a syntax error, where Jet returns that share of the rows.
        If top.Success Then
            s = top.Groups(1).Value & s.Substring(top.Length)
            s = Regex.Replace(s, "\s*;?\s*$", "") & " LIMIT " & top.Groups(2).Value
        End If
        ' NOW - date: days between, as Access computes with its date numbers
        s = Regex.Replace(s, "\bNOW(?:\s*\(\s*\))?\s*-\s*(" & ident & ")", "(vb_oadate(NOW()) - vb_oadate($1))", Opt)
        s = Regex.Replace(s, "\bNOW\b(?!\s*\()", "NOW()", Opt)
        s = Regex.Replace(s, "\bTrue\b", "-1", Opt)
        s = Regex.Replace(s, "\bFalse\b", "0", Opt)
        s = Regex.Replace(s, "\bLeft\s*\(", "vb_left(", Opt)
        s = Regex.Replace(s, "\bRight\s*\(", "vb_right(", Opt)
        ' Jet's Mod first rounds fractional operands (7.5 Mod 2 is 0, from 8), while SQLite's %
        ' truncates them (7.5 % 2 is 1).
        s = Regex.Replace(s, "\bMod\b", "%", Opt)
        ' Access divides as floating point also two whole numbers; SQLite would cut the result
        s = s.Replace("/", " * 1.0 /")
        s = IntegerDivision(s)
        ' Jet's & treats a Null operand as an empty string ('a' & Null is 'a'), while SQLite's ||
        ' gives NULL when either side is NULL.
        s = s.Replace("&", "||")
        s = InlineSelectAliases(s, lits)
        NumberLiterals(s, lits, conn)

        Return Regex.Replace(s, "([\x01\x02])(\d+)\1", Function(m) lits(CInt(m.Groups(2).Value)))
    End Function

    ''' <summary>Jet stores a text literal written to a number or date column as that number or
    ''' date, read in the user's format ('12,50' is 12.5); SQLite would keep the text. So in
    ''' INSERT ... VALUES and UPDATE ... SET such a literal becomes the number or date.</summary>
    Private Sub NumberLiterals(s As String, lits As List(Of String), conn As DbConnection)
        Const Opt = RegexOptions.IgnoreCase Or RegexOptions.Singleline
        Dim ident = "(\x02\d+\x02|\w+)"
        Dim pairs As New List(Of String())
        Dim splitTop = Function(t As String) Regex.Split(t, ",(?![^(]*\))").ToList()
        Dim m = Regex.Match(s, "^\s*INSERT\s+INTO\s+" & ident & "\s*\(([^)]*)\)\s*VALUES\s*\((.*)\)\s*;?\s*$", Opt)
        If m.Success Then
            Dim cols = splitTop(m.Groups(2).Value), vals = splitTop(m.Groups(3).Value)
            If cols.Count = vals.Count Then pairs.AddRange(cols.Select(Function(c, k) {c.Trim(), vals(k).Trim()}))
        Else
            m = Regex.Match(s, "^\s*UPDATE\s+" & ident & "\s+SET\s+(.*?)(?:\s+WHERE\s.*)?$", Opt)
            If Not m.Success Then Exit Sub
            For Each item In splitTop(m.Groups(2).Value)
                Dim a = Regex.Match(item, "^\s*" & ident & "\s*=\s*(.*?)\s*$", Opt)
                If a.Success Then pairs.Add({a.Groups(1).Value, a.Groups(2).Value})
            Next
        End If
        Dim unq = Function(t As String) If(t.StartsWith(ChrW(2)), lits(CInt(t.Trim(ChrW(2)))).Trim("["c, "]"c), t)
        Dim types As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Using cmd = conn.CreateCommand()
            cmd.CommandText = "PRAGMA table_info(" & QuoteName(unq(m.Groups(1).Value), conn) & ")"
            Using r = cmd.ExecuteReader()
                While r.Read()
                    types(CStr(r("name"))) = CStr(r("type"))
                End While
            End Using
        End Using
        For Each p In pairs
            Dim lit = Regex.Match(p(1), "^\x01(\d+)\x01$")
            If Not lit.Success OrElse Not types.ContainsKey(unq(p(0))) Then Continue For
            Dim size, prec, scale As Integer
            Dim t = NetTypeOf(AdoTypeOf(types(unq(p(0))), Nothing, size, prec, scale))
            Dim k = CInt(lit.Groups(1).Value), n As Double, d As DateTime
            Dim text = lits(k).Substring(1, lits(k).Length - 2).Replace("''", "'")
            If t Is GetType(DateTime) Then
                ' A date column: the text in the user's date format ('14.12.2026 10:00:00').
                If DateTime.TryParse(text, CultureInfo.CurrentCulture, DateTimeStyles.None, d) Then lits(k) = "'" & d.ToString(JetDateFormat, CultureInfo.InvariantCulture) & "'"
                Continue For
            End If
            If t Is GetType(String) OrElse t Is GetType(Boolean) OrElse t Is GetType(Byte()) OrElse t Is GetType(Guid) Then Continue For
            If Double.TryParse(text, NumberStyles.Any, CultureInfo.CurrentCulture, n) Then lits(k) = n.ToString("R", CultureInfo.InvariantCulture)
        Next
    End Sub

    ''' <summary>Access lets an expression of the select list name the alias of an earlier one
    ''' ("Betrag * x AS Steuer, Betrag - Steuer AS Netto"); SQLite does not, so such a name is
    ''' replaced by the aliased expression. s has literals and [names] as placeholders.</summary>
    Private Function InlineSelectAliases(s As String, lits As List(Of String)) As String
        Dim head = Regex.Match(s, "^\s*SELECT\s+(?:DISTINCT\s+)?", RegexOptions.IgnoreCase)
        If Not head.Success Then Return s
        Dim items As New List(Of String), depth = 0, start = head.Length, i = start, fromAt = -1
        While i < s.Length AndAlso fromAt < 0
            Dim c = s(i)
            If c = "("c Then depth += 1
            If c = ")"c Then depth -= 1
            If depth = 0 AndAlso c = ","c Then items.Add(s.Substring(start, i - start)) : start = i + 1
            If depth = 0 AndAlso Regex.IsMatch(s.Substring(i), "^\sFROM\b", RegexOptions.IgnoreCase) Then fromAt = i
            i += 1
        End While
        If fromAt < 0 Then Return s
        items.Add(s.Substring(start, fromAt - start))
        Dim aliasName = Function(t As String) If(t.StartsWith(ChrW(2)), lits(CInt(t.Trim(ChrW(2)))).Trim("["c, "]"c), t)
        Dim aliases As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For k = 0 To items.Count - 1
            Dim m = Regex.Match(items(k), "^(.*?)(\s+AS\s+)(\x02\d+\x02|\w+)\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Dim expr = If(m.Success, m.Groups(1).Value, items(k))
            If aliases.Count > 0 Then
                expr = Regex.Replace(expr, "(?<![\.\w\x02])(\x02\d+\x02|[A-Za-z_]\w*)(?!\s*[\(\.])",
                                     Function(t) If(aliases.ContainsKey(aliasName(t.Value)), "(" & aliases(aliasName(t.Value)) & ")", t.Value))
            End If
            If m.Success Then
                items(k) = expr & m.Groups(2).Value & m.Groups(3).Value
                ' Only computed expressions: an alias of a plain column may share a column's name.
                If Not Regex.IsMatch(expr, "^\s*(?:(?:\x02\d+\x02|\w+)\.)?(?:\x02\d+\x02|\w+)\s*$") Then aliases(aliasName(m.Groups(3).Value)) = expr
            Else
                items(k) = expr
            End If
        Next
        Return s.Substring(0, head.Length) & String.Join(",", items) & s.Substring(fromAt)
    End Function

    ''' <summary>
    ''' Jet's crosstab query TRANSFORM agg SELECT ... GROUP BY ... PIVOT expr, as one aggregate
    ''' column per value of expr (sorted, Null as "&lt;&gt;"), in Access SQL for ToNativeSql.
    ''' </summary>
    Private Function CrosstabToSelect(m As Match, conn As DbConnection) As String
        Dim sel = Regex.Match(m.Groups("sel").Value, "^SELECT\s+(?<list>.+?)\s+FROM\b(?<from>.*?)(?<group>\s+GROUP\s+BY\s+.+)?$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Dim agg = Regex.Match(m.Groups("agg").Value.Trim(), "^(?<f>\w+)\s*\((?<arg>.*)\)$", RegexOptions.Singleline)
        If Not sel.Success OrElse Not agg.Success Then Throw New COMException("Syntaxfehler in der TRANSFORM-Anweisung.", DB_E_ERRORSINCOMMAND)
        ' Jet reads PIVOT expr IN (list) as a fixed list of column headings. Here the whole text
        ' after PIVOT, IN list included, is taken as the expression whose distinct values become
        ' the columns.
        Dim piv = m.Groups("piv").Value.Trim()
        Dim values As New List(Of Object)
        Using cmd = NewCommand(conn, ToNativeSql("SELECT DISTINCT " & piv & " FROM" & sel.Groups("from").Value & " ORDER BY 1", conn))
            Using rd = cmd.ExecuteReader()
                While rd.Read()
                    values.Add(FromSql(rd.GetValue(0)))
                End While
            End Using
        End Using
        Dim arg = If(agg.Groups("arg").Value.Trim() = "*", "1", agg.Groups("arg").Value)
        Dim cols As New List(Of String)
        For Each v In values
            Dim cond As String, name As String
            If v Is DBNull.Value Then
                cond = piv & " Is Null" : name = "<>"
            ElseIf TypeOf v Is DateTime Then
                cond = piv & " = #" & DirectCast(v, DateTime).ToString("MM\/dd\/yyyy HH:mm:ss", CultureInfo.InvariantCulture) & "#" : name = CStr(v)
            ElseIf TypeOf v Is String Then
                cond = piv & " = '" & CStr(v).Replace("'", "''") & "'" : name = CStr(v)
            Else
                cond = piv & " = " & Convert.ToString(v, CultureInfo.InvariantCulture) : name = Convert.ToString(v, CultureInfo.CurrentCulture)
            End If
            Dim cell = agg.Groups("f").Value & "(CASE WHEN " & cond & " THEN " & arg & " END)"
            ' an empty cell of a crosstab is Null, also for Count
            If agg.Groups("f").Value.Equals("Count", StringComparison.OrdinalIgnoreCase) Then cell = "NULLIF(" & cell & ", 0)"
            cols.Add(cell & " AS [" & name.Replace("]", ")") & "]")
        Next
        Return "SELECT " & sel.Groups("list").Value & If(cols.Count > 0, ", " & String.Join(", ", cols), "") & " FROM" & sel.Groups("from").Value & sel.Groups("group").Value
    End Function

    ''' <summary>Access's integer division a \ b as vb_intdiv(a, b); the operands are
    ''' a name, a number, or a call or bracket with its parentheses.</summary>
    Private Function IntegerDivision(s As String) As String
        Dim i = s.IndexOf("\"c)
        While i >= 0
            Dim a = i - 1
            While a >= 0 AndAlso s(a) = " "c
                a -= 1
            End While
            Dim aEnd = a
            If a >= 0 AndAlso s(a) = ")"c Then
                Dim depth = 0
                Do
                    If s(a) = ")"c Then depth += 1
                    If s(a) = "("c Then depth -= 1
                    a -= 1
                Loop While a >= 0 AndAlso depth > 0
            End If
            While a >= 0 AndAlso (Char.IsLetterOrDigit(s(a)) OrElse s(a) = "_"c OrElse s(a) = "."c OrElse s(a) = ChrW(2))
                a -= 1
            End While
            Dim b = i + 1
            While b < s.Length AndAlso s(b) = " "c
                b += 1
            End While
            Dim bStart = b
            While b < s.Length AndAlso (Char.IsLetterOrDigit(s(b)) OrElse s(b) = "_"c OrElse s(b) = "."c OrElse s(b) = ChrW(2))
                b += 1
            End While
            If b < s.Length AndAlso s(b) = "("c Then
                Dim depth = 0
                Do
                    If s(b) = "("c Then depth += 1
                    If s(b) = ")"c Then depth -= 1
                    b += 1
                Loop While b < s.Length AndAlso depth > 0
            End If
            Dim call_ = "vb_intdiv(" & s.Substring(a + 1, aEnd - a) & ", " & s.Substring(bStart, b - bStart) & ")"
            s = s.Substring(0, a + 1) & call_ & s.Substring(b)
            i = s.IndexOf("\"c, a + 1 + call_.Length)
        End While
        Return s
    End Function

    ''' <summary>The inside of an Access #date# literal: m/d/y with optional time, or y-m-d.</summary>
    Friend Function TryAccessDate(s As String, ByRef d As DateTime) As Boolean
        s = s.Trim()
        Dim m = Regex.Match(s, "^(\d{1,2})/(\d{1,2})/(\d{2,4})(.*)$")
        If m.Success Then
            Dim y = CInt(m.Groups(3).Value)
            If y < 100 Then y += If(y < 30, 2000, 1900)
            Dim t As TimeSpan = TimeSpan.Zero
            Dim rest = m.Groups(4).Value.Trim()
            If rest <> "" Then
                Dim dt As DateTime
                If Not DateTime.TryParse(rest, CultureInfo.InvariantCulture, DateTimeStyles.NoCurrentDateDefault, dt) Then Return False
                t = dt.TimeOfDay
            End If
            Try
                d = New DateTime(y, CInt(m.Groups(1).Value), CInt(m.Groups(2).Value)).Add(t)
                Return True
            Catch
                Return False
            End Try
        End If
        Return DateTime.TryParseExact(s, {"yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd H:mm:ss"}, CultureInfo.InvariantCulture, DateTimeStyles.None, d)
    End Function

    ' ---------------------------------------------------------------------------------------
    ' Column types: ADO DataTypeEnum <-> SQLite declared type / MySQL column
    ' ---------------------------------------------------------------------------------------

    ''' <summary>The SQLite declared type for an ADO type, as ADOX creates the column.</summary>
    Friend Function SqliteDeclOf(adoType As Integer, size As Integer, precision As Integer, scale As Integer) As String
        Select Case adoType
            Case 2 : Return "SMALLINT"
            Case 3 : Return "INTEGER"
            Case 4 : Return "SINGLE"
            Case 5 : Return "DOUBLE"
            Case 6 : Return "CURRENCY"
            Case 7, 133, 134, 135 : Return "DATETIME"
            Case 11 : Return "BIT"
            Case 14, 131 : Return "DECIMAL(" & If(precision > 0, precision, 18) & "," & Math.Max(scale, 0) & ")"
            Case 16, 17 : Return "BYTE"
            Case 20, 21 : Return "BIGINT"
            Case 72 : Return "GUID"
            Case 128, 204, 205 : Return "LONGBINARY"
            Case 129, 130 : Return "CHAR(" & If(size > 0, size, 255) & ")"
            Case 201, 203 : Return "MEMO"
            Case Else : Return "VARCHAR(" & If(size > 0 AndAlso size <= 255, size, 255) & ")"
        End Select
    End Function

    ''' <summary>ADO type, DefinedSize, precision and scale of a column from its declared type
    ''' (SQLite) or the server's type name (MySQL); netType for expressions without one.</summary>
    Friend Function AdoTypeOf(declType As String, netType As Type, ByRef size As Integer, ByRef precision As Integer, ByRef scale As Integer, Optional server As Boolean = False) As Integer
        Dim d = If(declType, "").ToUpperInvariant()
        Dim m = Regex.Match(d, "^\s*([A-Z ]+?)\s*(?:\(\s*(\d+)\s*(?:,\s*(\d+))?\s*\))?(\s.*)?$")
        Dim name = If(m.Success, m.Groups(1).Value.Trim(), d.Trim())
        Dim n1 = If(m.Success AndAlso m.Groups(2).Success, CInt(m.Groups(2).Value), 0)
        Dim n2 = If(m.Success AndAlso m.Groups(3).Success, CInt(m.Groups(3).Value), 0)
        Dim unsigned = d.Contains("UNSIGNED")
        precision = 0 : scale = 0
        Select Case name.Replace(" UNSIGNED", "")
            Case "VARCHAR", "NVARCHAR", "TEXT" & If(server, "X", ""), "STRING", "CHAR VARYING"
                size = If(n1 > 0, n1, 255) : Return 202
            Case "CHAR", "NCHAR"
                size = If(n1 > 0, n1, 1) : Return If(server, 202, 130)
            Case "MEMO", "LONGTEXT", "MEDIUMTEXT", "TEXT", "TINYTEXT", "NTEXT", "CLOB"
                size = 536870910 : Return 203
            Case "INTEGER", "INT", "LONG", "COUNTER", "AUTOINCREMENT", "MEDIUMINT"
                size = 4 : precision = 10 : Return If(server AndAlso unsigned, 19, 3)
            Case "SMALLINT", "SHORT", "YEAR"
                size = 2 : precision = 5 : Return If(server AndAlso unsigned, 18, 2)
            Case "TINYINT"
                size = 1 : precision = 3 : Return If(server, If(unsigned, 17, 16), 17)
            Case "BYTE"
                size = 1 : precision = 3 : Return 17
            Case "BIGINT"
                size = 8 : precision = 19 : Return If(unsigned, 21, 20)
            Case "SINGLE", "FLOAT"
                size = 4 : precision = 7 : Return 4
            Case "DOUBLE", "REAL", "DOUBLE PRECISION", "NUMBER"
                size = 8 : precision = 15 : Return 5
            Case "CURRENCY", "MONEY"
                size = 8 : precision = 19 : scale = 4 : Return 6
            Case "DECIMAL", "NUMERIC", "DEC"
                size = 19 : precision = If(n1 > 0, n1, 18) : scale = n2 : Return 131
            Case "DATETIME", "TIMESTAMP"
                size = 8 : Return If(server, 135, 7)
            Case "DATE"
                size = 8 : Return If(server, 133, 7)
            Case "TIME"
                size = 8 : Return If(server, 134, 7)
            Case "BIT", "BOOLEAN", "BOOL", "YESNO", "LOGICAL"
                size = 2 : Return 11
            Case "GUID", "UNIQUEIDENTIFIER"
                size = 16 : Return 72
            Case "LONGBINARY", "BLOB", "LONGBLOB", "MEDIUMBLOB", "IMAGE", "OLEOBJECT"
                size = 1073741823 : Return 205
            Case "BINARY", "VARBINARY", "TINYBLOB"
                size = If(n1 > 0, n1, 255) : Return 204
        End Select
        ' An expression: take the type of its value.
        If netType Is GetType(Integer) Then size = 4 : Return 3
        If netType Is GetType(Long) Then size = If(server, 8, 4) : Return If(server, 20, 3)
        If netType Is GetType(Short) Then size = 2 : Return 2
        If netType Is GetType(Byte) Then size = 1 : Return 17
        If netType Is GetType(SByte) Then size = 1 : Return 16
        If netType Is GetType(Double) Then size = 8 : Return 5
        If netType Is GetType(Single) Then size = 4 : Return 4
        If netType Is GetType(Decimal) Then size = 19 : precision = 19 : scale = 4 : Return 131
        If netType Is GetType(Boolean) Then size = 2 : Return 11
        If netType Is GetType(DateTime) Then size = 8 : Return If(server, 135, 7)
        If netType Is GetType(Byte()) Then size = 1073741823 : Return 205
        size = 255 : Return 202
    End Function

    ''' <summary>The .NET type a Recordset column of an ADO type holds.</summary>
    Friend Function NetTypeOf(adoType As Integer) As Type
        Select Case adoType
            Case 2 : Return GetType(Short)
            Case 3 : Return GetType(Integer)
            Case 4 : Return GetType(Single)
            Case 5 : Return GetType(Double)
            Case 6, 14, 131 : Return GetType(Decimal)
            Case 7, 133, 134, 135 : Return GetType(DateTime)
            Case 11 : Return GetType(Boolean)
            Case 16 : Return GetType(SByte)
            Case 17 : Return GetType(Byte)
            Case 18 : Return GetType(UShort)
            Case 19 : Return GetType(UInteger)
            Case 20 : Return GetType(Long)
            Case 21 : Return GetType(ULong)
            Case 72 : Return GetType(Guid)
            Case 128, 204, 205 : Return GetType(Byte())
            Case Else : Return GetType(String)
        End Select
    End Function

    ''' <summary>A value read from the engine (or set by the program) as the column's .NET type; a
    ''' string is read in the user's number format on a file and in the server's on MySQL.</summary>
    Friend Function ConvertValue(v As Object, t As Type, Optional server As Boolean = False) As Object
        If v Is Nothing OrElse v Is DBNull.Value Then Return DBNull.Value
        If t.IsInstanceOfType(v) Then Return v
        Dim ci As CultureInfo = If(server, CultureInfo.InvariantCulture, CultureInfo.CurrentCulture)
        If TypeOf v Is String Then
            Dim s = DirectCast(v, String)
            If t Is GetType(String) Then Return s
            If s.Trim() = "" Then Return DBNull.Value
            If t Is GetType(DateTime) Then
                Dim d As DateTime
                If DateTime.TryParseExact(s, {"yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-ddTHH:mm:ss"}, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
                Return CDate(s)
            End If
            If t Is GetType(Boolean) Then
                Dim n As Double
                If Double.TryParse(s, NumberStyles.Any, ci, n) Then Return n <> 0
                Return CBool(s)
            End If
            If t Is GetType(Guid) Then Return Guid.Parse(s)
            If t Is GetType(Byte()) Then Return Encoding.UTF8.GetBytes(s)
            If server AndAlso s.Contains(",") AndAlso (Not s.Contains(".") OrElse s.LastIndexOf(","c) > s.LastIndexOf("."c)) Then
                ' a number typed in the user's format ("12,5") on the server
                ci = CultureInfo.CurrentCulture
            End If
            Return Convert.ChangeType(Decimal.Parse(s, NumberStyles.Any, ci), t, ci)
        End If
        If t Is GetType(String) Then
            If TypeOf v Is DateTime Then Return CStr(v)
            If TypeOf v Is Byte() Then Return Encoding.UTF8.GetString(DirectCast(v, Byte()))
            Return Convert.ToString(v, CultureInfo.CurrentCulture)
        End If
        If t Is GetType(Boolean) Then Return Convert.ToDouble(v) <> 0
        If t Is GetType(DateTime) Then
            If TypeOf v Is Double OrElse TypeOf v Is Single OrElse TypeOf v Is Decimal Then Return DateTime.FromOADate(Convert.ToDouble(v))
            Return Convert.ToDateTime(v)
        End If
        If TypeOf v Is Boolean Then v = If(DirectCast(v, Boolean), -1, 0)
        If TypeOf v Is DateTime Then v = DirectCast(v, DateTime).ToOADate()
        If t Is GetType(Byte()) OrElse t Is GetType(Guid) Then Return v
        Return Convert.ChangeType(v, t, CultureInfo.InvariantCulture)
    End Function

    ' ---------------------------------------------------------------------------------------
    ' The Access database password (ALTER DATABASE PASSWORD), kept in a system table
    ' ---------------------------------------------------------------------------------------

    Friend Function PasswordHash(pw As String) As String
        If pw Is Nothing OrElse pw = "" OrElse pw = "``" Then Return ""
        Using sha = Security.Cryptography.SHA256.Create()
            Return Convert.ToBase64String(sha.ComputeHash(Encoding.UTF8.GetBytes(pw)))
        End Using
    End Function

    Friend Function StoredPassword(sc As DbConnection) As String
        If CLng(Scalar(sc, "SELECT count(*) FROM sqlite_master WHERE name = 'MSysAccessStorage'")) = 0 Then Return ""
        Return CStr(If(TryCast(Scalar(sc, "SELECT Value FROM MSysAccessStorage WHERE Name = 'Password'"), String), ""))
    End Function

    ''' <summary>ALTER DATABASE PASSWORD new old, as Jet does it on an exclusive open.</summary>
    Friend Sub SetPassword(sc As DbConnection, newPw As String, oldPw As String)
        ' Jet accepts ALTER DATABASE PASSWORD only on a database opened exclusively, while this
        ' method does not look at how the file was opened.
        If StoredPassword(sc) <> PasswordHash(oldPw) Then Throw New COMException("Kein gültiges Kennwort.", DB_SEC_E_AUTH_FAILED)
        Execute(sc, "CREATE TABLE IF NOT EXISTS MSysAccessStorage (Name VARCHAR(64) PRIMARY KEY, Value MEMO)")
        Scalar(sc, "INSERT OR REPLACE INTO MSysAccessStorage (Name, Value) VALUES ('Password', @p0)", PasswordHash(newPw))
    End Sub

    ' ---------------------------------------------------------------------------------------
    ' Jet's linked tables and SELECT ... INTO ... [IN 'file']
    ' ---------------------------------------------------------------------------------------

    ''' <summary>The links of a file (MSysLinks: name, database file, table there).</summary>
    Friend Function Links(sc As DbConnection) As List(Of String())
        Dim res As New List(Of String())
        If Not IsSqlite(sc) OrElse CLng(Scalar(sc, "SELECT count(*) FROM sqlite_master WHERE name = 'MSysLinks'")) = 0 Then Return res
        Using cmd = NewCommand(sc, "SELECT Name, [Database], ForeignName FROM MSysLinks ORDER BY Name")
            Using rd = cmd.ExecuteReader()
                While rd.Read()
                    res.Add({rd.GetString(0), rd.GetString(1), rd.GetString(2)})
                End While
            End Using
        End Using
        Return res
    End Function

    ''' <summary>Makes each linked table readable on this connection: its file attached, a
    ''' temporary view under the link's name.</summary>
    Friend Sub AttachLinks(sc As DbConnection)
        For Each l In Links(sc)
            Try
                MakeLinkView(sc, l(0), l(1), l(2))
            Catch ex As DbException
                ' a link whose file or table is gone stays listed, as in Jet, and fails when read
            End Try
        Next
    End Sub

    Private Sub MakeLinkView(sc As DbConnection, name As String, database As String, foreignName As String)
        Dim file = LocalPath(database)
        If Not IO.File.Exists(file) Then Exit Sub
        Dim schema = "link_" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Scalar(sc, "ATTACH DATABASE @p0 AS " & schema, file)
        ' A temporary SQLite view can only be read, so INSERT, UPDATE or DELETE on a linked table
        ' fails here, while Jet's linked tables take changes. The view also exists only on the
        ' connection that created it.
        Execute(sc, "CREATE TEMP VIEW " & QuoteName(name, sc) & " AS SELECT * FROM " & schema & "." & QuoteName(foreignName, sc))
    End Sub

    ''' <summary>Stores a link (ADOX table with "Jet OLEDB:Create Link") and makes it readable.</summary>
    Friend Sub AddLink(sc As DbConnection, name As String, database As String, foreignName As String)
        Execute(sc, "CREATE TABLE IF NOT EXISTS MSysLinks (Name VARCHAR(64) COLLATE JET PRIMARY KEY, [Database] MEMO, ForeignName VARCHAR(64))")
        Scalar(sc, "INSERT INTO MSysLinks (Name, [Database], ForeignName) VALUES (@p0, @p1, @p2)", name, database, foreignName)
        MakeLinkView(sc, name, database, foreignName)
    End Sub

    Friend Function IsLink(sc As DbConnection, name As String) As Boolean
        Return Links(sc).Any(Function(l) String.Equals(l(0), name, StringComparison.OrdinalIgnoreCase))
    End Function

    Friend Sub DropLink(sc As DbConnection, name As String)
        Scalar(sc, "DELETE FROM MSysLinks WHERE Name = @p0", name)
        Execute(sc, "DROP VIEW IF EXISTS temp." & QuoteName(name, sc))
    End Sub

    Friend Sub RenameLink(sc As DbConnection, name As String, newName As String)
        Dim l = Links(sc).First(Function(x) String.Equals(x(0), name, StringComparison.OrdinalIgnoreCase))
        DropLink(sc, name)
        AddLink(sc, newName, l(1), l(2))
    End Sub

    ''' <summary>
    ''' The statements of Access that SQLite lacks, run here: SELECT ... INTO t FROM s [IN 'file']
    ''' (a new table with the source's columns, the rows copied) and DROP TABLE of a link.
    ''' Returns -1 when the statement is none of them, else the rows affected.
    ''' </summary>
    Friend Function ExecuteJetStatement(sc As DbConnection, sql As String, tx As DbTransaction) As Integer
        Dim drop = Regex.Match(sql, "^\s*DROP\s+TABLE\s+(\[[^\]]+\]|\S+?)\s*;?\s*$", RegexOptions.IgnoreCase)
        If drop.Success AndAlso IsLink(sc, drop.Groups(1).Value.Trim("["c, "]"c)) Then
            DropLink(sc, drop.Groups(1).Value.Trim("["c, "]"c))
            Return 0
        End If
        Dim m = Regex.Match(sql, "^\s*SELECT\s+(?<cols>.+?)\s+INTO\s+(?<dst>\[[^\]]+\]|\S+)\s+FROM\s+(?<src>\[[^\]]+\]|[^\s;]+)(?:\s+IN\s+'(?<file>[^']*)')?(?<rest>.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If Not m.Success Then Return -1
        Dim dst = m.Groups("dst").Value.Trim("["c, "]"c)
        Dim src = m.Groups("src").Value.Trim("["c, "]"c)
        Dim schema = "main"
        If m.Groups("file").Success Then
            Dim file = LocalPath(m.Groups("file").Value)
            If Not IO.File.Exists(file) Then Throw New COMException("Die Datei '" & m.Groups("file").Value & "' wurde nicht gefunden.", E_FAIL)
            schema = "jet_in"
            Scalar(sc, "ATTACH DATABASE @p0 AS " & schema, file)
        End If
        Try
            Const Head = "SELECT 1 FROM x "
            Dim rest = ToNativeSql(Head & m.Groups("rest").Value.Trim().TrimEnd(";"c), sc).Substring(Head.Length)
            Dim srcSql = schema & "." & QuoteName(src, sc)
            Dim create As String
            If m.Groups("cols").Value.Trim() = "*" Then
                ' the new table gets the source's column types (no keys), as a make-table query does
                Dim defs As New List(Of String)
                Using cmd = NewCommand(sc, "PRAGMA " & schema & ".table_info(" & QuoteName(src, sc) & ")", tx)
                    Using rd = cmd.ExecuteReader()
                        While rd.Read()
                            Dim decl = If(rd.IsDBNull(2), "", rd.GetString(2))
                            defs.Add(QuoteName(rd.GetString(1), sc) & " " & If(decl = "", "VARCHAR(255)", decl) & If(Regex.IsMatch(decl, "CHAR|MEMO|TEXT", RegexOptions.IgnoreCase), " COLLATE JET", ""))
                        End While
                    End Using
                End Using
                If defs.Count = 0 Then Throw New COMException("Die Tabelle '" & src & "' wurde nicht gefunden.", DB_E_NOTABLE)
                create = "CREATE TABLE " & QuoteName(dst, sc) & " (" & String.Join(", ", defs) & ")"
                Using cmd = NewCommand(sc, create, tx)
                    cmd.ExecuteNonQuery()
                End Using
                Using cmd = NewCommand(sc, "INSERT INTO " & QuoteName(dst, sc) & " SELECT * FROM " & srcSql & " " & rest, tx)
                    Return cmd.ExecuteNonQuery()
                End Using
            End If
            create = "CREATE TABLE " & QuoteName(dst, sc) & " AS SELECT " & ToNativeSql(m.Groups("cols").Value, sc) & " FROM " & srcSql & " " & rest
            Using cmd = NewCommand(sc, create, tx)
                cmd.ExecuteNonQuery()
            End Using
            Return CInt(CLng(Scalar(sc, "SELECT count(*) FROM " & QuoteName(dst, sc))))
        Finally
            If schema <> "main" Then Execute(sc, "DETACH DATABASE " & schema)
        End Try
    End Function

    ' ---------------------------------------------------------------------------------------
    ' Access functions and comparison rules inside SQLite
    ' ---------------------------------------------------------------------------------------

    Friend Sub EnsureFunctions()
        If Registered Then Exit Sub
        Registered = True
        For Each t In GetType(StubProvider).Assembly.GetTypes()
            If t.IsSubclassOf(GetType(SqliteFunction)) AndAlso t.GetCustomAttributes(GetType(SqliteFunctionAttribute), False).Length > 0 Then
                SqliteFunction.RegisterFunction(t)
            End If
        Next
    End Sub

    ''' <summary>A value of a SQL function argument as VB sees it (date text becomes a Date).</summary>
    Friend Function FromSql(v As Object) As Object
        If TypeOf v Is String Then
            Dim d As DateTime
            If DateTime.TryParseExact(DirectCast(v, String), {"yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd"}, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
        End If
        Return v
    End Function

    Friend Function ToSql(v As Object) As Object
        If v Is Nothing Then Return DBNull.Value
        If TypeOf v Is DateTime Then Return DirectCast(v, DateTime).ToString(JetDateFormat, CultureInfo.InvariantCulture)
        If TypeOf v Is Boolean Then Return If(DirectCast(v, Boolean), -1L, 0L)
        If TypeOf v Is Decimal OrElse TypeOf v Is Single Then Return Convert.ToDouble(v)
        If TypeOf v Is Integer OrElse TypeOf v Is Short Then Return Convert.ToInt64(v)
        Return v
    End Function

    ''' <summary>Jet's LIKE (ANSI-92 as through OLE DB: % _ and [...] classes), case-insensitive.</summary>
    Friend Function JetLike(value As String, pattern As String) As Boolean
        Dim rx As New StringBuilder("^")
        Dim i = 0
        While i < pattern.Length
            Dim c = pattern(i)
            Select Case c
                Case "%"c : rx.Append(".*")
                Case "_"c : rx.Append(".")
                Case "["c
                    Dim j = pattern.IndexOf("]"c, i + 1)
                    If j < 0 Then
                        rx.Append("\[")
                    Else
                        Dim cls = pattern.Substring(i + 1, j - i - 1)
                        If cls.StartsWith("!") Then cls = "^" & cls.Substring(1)
                        rx.Append("[" & cls.Replace("\", "\\") & "]")
                        i = j
                    End If
                Case Else : rx.Append(Regex.Escape(c))
            End Select
            i += 1
        End While
        rx.Append("$")
        Return Regex.IsMatch(value, rx.ToString(), RegexOptions.IgnoreCase Or RegexOptions.Singleline Or RegexOptions.CultureInvariant)
    End Function
End Module

' Access text comparison: case-insensitive in the user's language ("General" sort order).
<SqliteFunction(Name:="JET", FuncType:=FunctionType.Collation)>
Friend Class JetCollation : Inherits SqliteFunction
    Public Overrides Function Compare(param1 As String, param2 As String) As Integer
        Return String.Compare(param1, param2, CultureInfo.CurrentCulture, CompareOptions.IgnoreCase)
    End Function
End Class

<SqliteFunction(Name:="like", Arguments:=2, FuncType:=FunctionType.Scalar)>
Friend Class SqlLike : Inherits SqliteFunction
    Public Overrides Function Invoke(args() As Object) As Object
        If args(0) Is DBNull.Value OrElse args(1) Is DBNull.Value Then Return DBNull.Value
        Return If(JetLike(Convert.ToString(args(1), CultureInfo.InvariantCulture), Convert.ToString(args(0), CultureInfo.InvariantCulture)), 1L, 0L)
    End Function
End Class

''' <summary>The VB functions Access SQL may call, evaluated by VB itself.</summary>
Friend MustInherit Class VbSqlFunction : Inherits SqliteFunction
    Protected MustOverride Function Run(a() As Object) As Object
    Public Overrides Function Invoke(args() As Object) As Object
        Dim a = args.Select(Function(x) FromSql(x)).ToArray()
        ' Any exception in a function, such as CDate of a text that is no date or an integer
        ' division by zero, yields Null here, while Jet reports an error for the expression.
        Try
            Return ToSql(Run(a))
        Catch ex As Exception
            Return DBNull.Value
        End Try
    End Function
    Protected Shared Function N(v As Object) As Boolean
        Return v Is Nothing OrElse v Is DBNull.Value
    End Function
End Class

''' <summary>A one-argument function that gives NULL for NULL, as Access's do.</summary>
Friend MustInherit Class NullPassingFunction : Inherits VbSqlFunction
    Protected MustOverride Function Apply(x As Object) As Object
    Protected Overrides Function Run(a() As Object) As Object
        If N(a(0)) Then Return DBNull.Value
        Return Apply(a(0))
    End Function
End Class

<SqliteFunction(Name:="format", Arguments:=2)> Friend Class SqlFormat : Inherits VbSqlFunction
    Protected Overrides Function Run(a() As Object) As Object
        If N(a(0)) Then Return DBNull.Value
        Dim f = CStr(a(1))
        If TypeOf a(0) Is DateTime AndAlso Not f.Contains(" ") Then
            ' Access reads m as month (minutes only next to h), n as minutes, h as 0-23
            f = Regex.Replace(f, "(h+[^dmys]*)(m+)", Function(m) m.Groups(1).Value & New String("n"c, m.Groups(2).Length))
            f = f.Replace("m", "M").Replace("n", "m").Replace("h", "H")
        End If
        Return Format(a(0), f)
    End Function
End Class
<SqliteFunction(Name:="format", Arguments:=1)> Friend Class SqlFormat1 : Inherits NullPassingFunction
    Protected Overrides Function Apply(x As Object) As Object
        Return Format(x)
    End Function
End Class
<SqliteFunction(Name:="iif", Arguments:=3)> Friend Class SqlIIf : Inherits VbSqlFunction
    Protected Overrides Function Run(a() As Object) As Object
        Return If(Not N(a(0)) AndAlso CBool(a(0)), a(1), a(2))
    End Function
End Class
''' <summary>
''' Through OLE DB, Jet knows no Nz, which Access itself adds. In an Access query, Nz with one
''' argument gives a zero-length string for Null, where this stub gives 0.
''' </summary>
<SqliteFunction(Name:="nz", Arguments:=1)> Friend Class SqlNz1 : Inherits VbSqlFunction
    Protected Overrides Function Run(a() As Object) As Object
        Return If(N(a(0)), 0L, a(0))
    End Function
End Class
<SqliteFunction(Name:="nz", Arguments:=2)> Friend Class SqlNz2 : Inherits VbSqlFunction
    Protected Overrides Function Run(a() As Object) As Object
        Return If(N(a(0)), a(1), a(0))
    End Function
End Class
<SqliteFunction(Name:="mid", Arguments:=2)> Friend Class SqlMid2 : Inherits VbSqlFunction
    Protected Overrides Function Run(a() As Object) As Object
        If N(a(0)) Then Return DBNull.Value
        Return Mid(CStr(a(0)), CInt(a(1)))
    End Function
End Class
<SqliteFunction(Name:="mid", Arguments:=3)> Friend Class SqlMid3 : Inherits VbSqlFunction
    Protected Overrides Function Run(a() As Object) As Object
        If N(a(0)) Then Return DBNull.Value
        Return Mid(CStr(a(0)), CInt(a(1)), CInt(a(2)))
    End Function
End Class
<SqliteFunction(Name:="vb_left", Arguments:=2)> Friend Class SqlLeft : Inherits VbSqlFunction
    Protected Overrides Function Run(a() As Object) As Object
        If N(a(0)) Then Return DBNull.Value
        Return Strings.Left(CStr(a(0)), CInt(a(1)))
    End Function
End Class
<SqliteFunction(Name:="vb_right", Arguments:=2)> Friend Class SqlRight : Inherits VbSqlFunction
    Protected Overrides Function Run(a() As Object) As Object
        If N(a(0)) Then Return DBNull.Value
        Return Strings.Right(CStr(a(0)), CInt(a(1)))
    End Function
End Class
<SqliteFunction(Name:="len", Arguments:=1)> Friend Class SqlLen : Inherits NullPassingFunction
    Protected Overrides Function Apply(x As Object) As Object
        Return CLng(Len(CStr(x)))
    End Function
End Class
<SqliteFunction(Name:="val", Arguments:=1)> Friend Class SqlVal : Inherits VbSqlFunction
    Protected Overrides Function Run(a() As Object) As Object
        If N(a(0)) Then Return 0.0
        Return Val(CStr(a(0)))
    End Function
End Class
<SqliteFunction(Name:="year", Arguments:=1)> Friend Class SqlYear : Inherits NullPassingFunction
    Protected Overrides Function Apply(x As Object) As Object
        Return CLng(Year(CDate(x)))
    End Function
End Class
<SqliteFunction(Name:="month", Arguments:=1)> Friend Class SqlMonth : Inherits NullPassingFunction
    Protected Overrides Function Apply(x As Object) As Object
        Return CLng(Month(CDate(x)))
    End Function
End Class
<SqliteFunction(Name:="day", Arguments:=1)> Friend Class SqlDay : Inherits NullPassingFunction
    Protected Overrides Function Apply(x As Object) As Object
        Return CLng(DateAndTime.Day(CDate(x)))
    End Function
End Class
<SqliteFunction(Name:="weekday", Arguments:=1)> Friend Class SqlWeekday : Inherits NullPassingFunction
    Protected Overrides Function Apply(x As Object) As Object
        Return CLng(Weekday(CDate(x)))
    End Function
End Class
<SqliteFunction(Name:="instr", Arguments:=2)> Friend Class SqlInStr2 : Inherits VbSqlFunction
    Protected Overrides Function Run(a() As Object) As Object
        If N(a(0)) OrElse N(a(1)) Then Return DBNull.Value
        Return CLng(InStr(CStr(a(0)), CStr(a(1)), CompareMethod.Text))
    End Function
End Class
<SqliteFunction(Name:="instr", Arguments:=3)> Friend Class SqlInStr3 : Inherits VbSqlFunction
    Protected Overrides Function Run(a() As Object) As Object
        If N(a(1)) OrElse N(a(2)) Then Return DBNull.Value
        Return CLng(InStr(CInt(a(0)), CStr(a(1)), CStr(a(2)), CompareMethod.Text))
    End Function
End Class
<SqliteFunction(Name:="ucase", Arguments:=1)> Friend Class SqlUCase : Inherits NullPassingFunction
    Protected Overrides Function Apply(x As Object) As Object
        Return UCase(CStr(x))
    End Function
End Class
<SqliteFunction(Name:="lcase", Arguments:=1)> Friend Class SqlLCase : Inherits NullPassingFunction
    Protected Overrides Function Apply(x As Object) As Object
        Return LCase(CStr(x))
    End Function
End Class
<SqliteFunction(Name:="str", Arguments:=1)> Friend Class SqlStr : Inherits NullPassingFunction
    Protected Overrides Function Apply(x As Object) As Object
        Return Str(x)
    End Function
End Class
<SqliteFunction(Name:="cstr", Arguments:=1)> Friend Class SqlCStr : Inherits NullPassingFunction
    Protected Overrides Function Apply(x As Object) As Object
        Return CStr(x)
    End Function
End Class
<SqliteFunction(Name:="cint", Arguments:=1)> Friend Class SqlCInt : Inherits NullPassingFunction
    Protected Overrides Function Apply(x As Object) As Object
        Return CLng(CShort(x))
    End Function
End Class
<SqliteFunction(Name:="clng", Arguments:=1)> Friend Class SqlCLng : Inherits NullPassingFunction
    Protected Overrides Function Apply(x As Object) As Object
        Return CLng(CInt(x))
    End Function
End Class
<SqliteFunction(Name:="cdbl", Arguments:=1)> Friend Class SqlCDbl : Inherits NullPassingFunction
    Protected Overrides Function Apply(x As Object) As Object
        Return CDbl(x)
    End Function
End Class
<SqliteFunction(Name:="ccur", Arguments:=1)> Friend Class SqlCCur : Inherits NullPassingFunction
    Protected Overrides Function Apply(x As Object) As Object
        Return Math.Round(CDec(x), 4)
    End Function
End Class
<SqliteFunction(Name:="cdate", Arguments:=1)> Friend Class SqlCDate : Inherits NullPassingFunction
    Protected Overrides Function Apply(x As Object) As Object
        Return CDate(x)
    End Function
End Class
<SqliteFunction(Name:="int", Arguments:=1)> Friend Class SqlInt : Inherits NullPassingFunction
    Protected Overrides Function Apply(x As Object) As Object
        Return Int(CDbl(x))
    End Function
End Class
<SqliteFunction(Name:="fix", Arguments:=1)> Friend Class SqlFix : Inherits NullPassingFunction
    Protected Overrides Function Apply(x As Object) As Object
        Return Fix(CDbl(x))
    End Function
End Class
<SqliteFunction(Name:="now", Arguments:=0)> Friend Class SqlNow : Inherits VbSqlFunction
    Protected Overrides Function Run(a() As Object) As Object
        Return DateTime.Now
    End Function
End Class
<SqliteFunction(Name:="date", Arguments:=0)> Friend Class SqlDate : Inherits VbSqlFunction
    Protected Overrides Function Run(a() As Object) As Object
        Return DateTime.Today
    End Function
End Class
<SqliteFunction(Name:="dateserial", Arguments:=3)> Friend Class SqlDateSerial : Inherits VbSqlFunction
    Protected Overrides Function Run(a() As Object) As Object
        Return DateSerial(CInt(a(0)), CInt(a(1)), CInt(a(2)))
    End Function
End Class
<SqliteFunction(Name:="dateadd", Arguments:=3)> Friend Class SqlDateAdd : Inherits VbSqlFunction
    Protected Overrides Function Run(a() As Object) As Object
        If N(a(2)) Then Return DBNull.Value
        Return DateAdd(CStr(a(0)), CDbl(a(1)), CDate(a(2)))
    End Function
End Class
<SqliteFunction(Name:="datediff", Arguments:=3)> Friend Class SqlDateDiff : Inherits VbSqlFunction
    Protected Overrides Function Run(a() As Object) As Object
        If N(a(1)) OrElse N(a(2)) Then Return DBNull.Value
        Return DateDiff(CStr(a(0)), CDate(a(1)), CDate(a(2)))
    End Function
End Class
<SqliteFunction(Name:="datepart", Arguments:=2)> Friend Class SqlDatePart : Inherits VbSqlFunction
    Protected Overrides Function Run(a() As Object) As Object
        If N(a(1)) Then Return DBNull.Value
        Return CLng(DatePart(CStr(a(0)), CDate(a(1))))
    End Function
End Class
<SqliteFunction(Name:="vb_intdiv", Arguments:=2)> Friend Class SqlIntDiv : Inherits VbSqlFunction
    Protected Overrides Function Run(a() As Object) As Object
        If N(a(0)) OrElse N(a(1)) Then Return DBNull.Value
        Return CLng(a(0)) \ CLng(a(1))
    End Function
End Class
<SqliteFunction(Name:="vb_oadate", Arguments:=1)> Friend Class SqlOADate : Inherits NullPassingFunction
    Protected Overrides Function Apply(x As Object) As Object
        Return CDate(x).ToOADate()
    End Function
End Class
