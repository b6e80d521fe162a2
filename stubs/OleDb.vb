' Stands in for System.Data.OleDb (System.Data.dll), the .NET provider over OLE DB: Mono's build
' throws NotImplementedException already in the constructor of OleDbConnection. These classes are
' compiled into the program under the same full names and so hide the framework's ones. They
' have only the members the program calls and run on the provider mapping of stubs/Provider.vb
' (a SQLite file for Jet/ACE, MySql.Data for MSDASQL, an in-memory copy of a workbook for Excel);
' filling, updating and deriving commands is handed on to that provider's own data adapter and
' command builder. OLE DB's positional "?" placeholders become named ones for the provider.
Imports System.Data.Common
Imports System.Text
Imports CyviVan

Namespace Global.System.Data.OleDb

    ''' <summary>The OleDbType values the program names (those of OLE DB's type indicators).</summary>
    Public Enum OleDbType
        [Integer] = 3
        [Char] = 129
        VarWChar = 202
    End Enum

    Public Class OleDbConnection
        Friend Inner As DbConnection

        Public Property ConnectionString As String = ""

        Public ReadOnly Property State As ConnectionState
            Get
                If Inner Is Nothing Then Return ConnectionState.Closed
                Return Inner.State
            End Get
        End Property

        Public Sub Open()
            If State <> ConnectionState.Closed Then Throw New InvalidOperationException("Die Verbindung ist bereits geöffnet.")
            Inner = StubProvider.OpenStubConnection(ConnectionString)
        End Sub

        Public Sub Close()
            If Inner Is Nothing Then Exit Sub
            Inner.Close()
            Inner = Nothing
        End Sub

        Public Sub Dispose()
            Close()
        End Sub
    End Class

    Public Class OleDbParameter
        Public Property ParameterName As String
        Public Property OleDbType As OleDbType
        Public Property Size As Integer
        Public Property SourceColumn As String = ""
        Public Property SourceVersion As DataRowVersion = DataRowVersion.Current
        Public Property Value As Object
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly List As New List(Of OleDbParameter)

        Default Public ReadOnly Property Item(index As Integer) As OleDbParameter
            Get
                Return List(index)
            End Get
        End Property

        Public Function Add(parameterName As String, oleDbType As OleDbType) As OleDbParameter
            Return Add(parameterName, oleDbType, 0, "")
        End Function

        Public Function Add(parameterName As String, oleDbType As OleDbType, size As Integer, sourceColumn As String) As OleDbParameter
            Dim p As New OleDbParameter With {.ParameterName = parameterName, .OleDbType = oleDbType, .Size = size, .SourceColumn = sourceColumn}
            List.Add(p)
            Return p
        End Function

        Public Sub Clear()
            List.Clear()
        End Sub
    End Class

    Public Class OleDbCommand
        Public Property Connection As OleDbConnection
        Public Property CommandText As String = ""
        Public Property CommandType As CommandType = CommandType.Text
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(cmdText As String, connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        Public Function ExecuteReader() As OleDbDataReader
            If Connection Is Nothing OrElse Connection.State <> ConnectionState.Open Then
                Throw New InvalidOperationException("ExecuteReader erfordert eine geöffnete Verbindung.")
            End If
            Dim cmd = ToNative()
            Return New OleDbDataReader(cmd.ExecuteReader(), cmd)
        End Function

        ''' <summary>
        ''' This command on the open provider connection: the SQL in the provider's form, the n-th
        ''' "?" outside quotes and brackets named @olen and bound to the n-th parameter.
        ''' </summary>
        Friend Function ToNative() As DbCommand
            Dim conn = Connection.Inner
            Dim sql = StubProvider.ToNativeSql(CommandText, conn)
            Dim sb As New StringBuilder, n = 0, i = 0
            While i < sql.Length
                Dim ch = sql(i)
                Dim close As Char = If(ch = "["c, "]"c, If(ch = "'"c OrElse ch = """"c OrElse ch = "`"c, ch, Nothing))
                If close <> Nothing Then
                    Dim j = sql.IndexOf(close, i + 1)
                    If j < 0 Then j = sql.Length - 1
                    sb.Append(sql, i, j - i + 1)
                    i = j + 1
                Else
                    If ch = "?"c Then sb.Append("@ole" & n) : n += 1 Else sb.Append(ch)
                    i += 1
                End If
            End While
            Dim cmd = conn.CreateCommand()
            cmd.CommandText = sb.ToString()
            For k = 0 To Parameters.List.Count - 1
                Dim p = Parameters.List(k)
                Dim ip = cmd.CreateParameter()
                ip.ParameterName = "@ole" & k
                ip.SourceColumn = p.SourceColumn
                ip.SourceVersion = p.SourceVersion
                If p.Value IsNot Nothing Then ip.Value = StubProvider.ToDbValue(p.Value, conn)
                cmd.Parameters.Add(ip)
            Next
            Return cmd
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly Inner As DbDataReader
        Private ReadOnly Command As DbCommand

        Friend Sub New(inner As DbDataReader, command As DbCommand)
            Me.Inner = inner
            Me.Command = command
        End Sub

        Default Public ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return Inner.GetValue(ordinal)
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As Object
            Get
                Return Inner.GetValue(Inner.GetOrdinal(name))
            End Get
        End Property

        Public ReadOnly Property FieldCount As Integer
            Get
                Return Inner.FieldCount
            End Get
        End Property

        Public Function Read() As Boolean
            Return Inner.Read()
        End Function

        Public Function GetOrdinal(name As String) As Integer
            Return Inner.GetOrdinal(name)
        End Function

        Public Function GetFieldType(ordinal As Integer) As Type
            Return Inner.GetFieldType(ordinal)
        End Function

        Public Sub Close()
            Inner.Close()
            Command.Dispose()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Public Property SelectCommand As OleDbCommand
        Public Property InsertCommand As OleDbCommand
        Public Property UpdateCommand As OleDbCommand
        Public Property DeleteCommand As OleDbCommand
        Friend Builder As OleDbCommandBuilder

        Public Function Fill(dataSet As DataSet) As Integer
            Return Run(Function(a) a.Fill(dataSet), False)
        End Function

        Public Function Fill(dataSet As DataSet, srcTable As String) As Integer
            Return Run(Function(a) a.Fill(dataSet, srcTable), False)
        End Function

        Public Function Update(dataSet As DataSet, srcTable As String) As Integer
            Return Run(Function(a) a.Update(dataSet, srcTable), True)
        End Function

        ''' <summary>
        ''' Runs work on the provider's adapter made from these commands (for a fill the SELECT
        ''' alone), with the provider's command builder if one is attached. As OLE DB's adapter
        ''' does, closed connections are opened for the call and closed again; afterwards the
        ''' parameters hold the values last bound, as the program reads them after a failed delete.
        ''' </summary>
        Private Function Run(work As Func(Of DbDataAdapter, Integer), update As Boolean) As Integer
            Dim opened As New List(Of OleDbConnection)
            Dim natives As New List(Of KeyValuePair(Of OleDbCommand, DbCommand))
            Dim toNative = Function(c As OleDbCommand) As DbCommand
                               If c Is Nothing Then Return Nothing
                               If c.Connection.State = ConnectionState.Closed Then c.Connection.Open() : opened.Add(c.Connection)
                               Dim nc = c.ToNative()
                               natives.Add(New KeyValuePair(Of OleDbCommand, DbCommand)(c, nc))
                               Return nc
                           End Function
            Dim a As DbDataAdapter = Nothing, cb As DbCommandBuilder = Nothing
            Try
                Dim sel = toNative(SelectCommand), ins, upd, del As DbCommand
                If update Then ins = toNative(InsertCommand) : upd = toNative(UpdateCommand) : del = toNative(DeleteCommand)
                a = StubProvider.NewDataAdapter(If(sel, If(ins, If(upd, del))))
                Dim ia = DirectCast(a, IDbDataAdapter)
                ia.SelectCommand = sel : ia.InsertCommand = ins : ia.UpdateCommand = upd : ia.DeleteCommand = del
                If Builder IsNot Nothing Then cb = StubProvider.NewCommandBuilder(a)
                If TypeOf a Is Mono.Data.Sqlite.SqliteDataAdapter Then
                    AddHandler DirectCast(a, Mono.Data.Sqlite.SqliteDataAdapter).RowUpdating, AddressOf SqliteRowUpdating
                End If
                Return work(a)
            Finally
                For Each kv In natives
                    For k = 0 To kv.Key.Parameters.List.Count - 1
                        kv.Key.Parameters(k).Value = kv.Value.Parameters(k).Value
                    Next
                    kv.Value.Dispose()
                Next
                If cb IsNot Nothing Then cb.Dispose()
                If a IsNot Nothing Then a.Dispose()
                For Each c In opened
                    c.Close()
                Next
            End Try
        End Function

        ''' <summary>Row values bound as the Jet stand-in stores them (dates as text, True as -1).</summary>
        Private Shared Sub SqliteRowUpdating(sender As Object, e As RowUpdatingEventArgs)
            If e.Command Is Nothing Then Exit Sub
            For Each p As DbParameter In e.Command.Parameters
                Dim v = StubProvider.ToDbValue(p.Value, e.Command.Connection)
                If v IsNot p.Value Then p.ResetDbType() : p.Value = v
            Next
        End Sub
    End Class

    ''' <summary>Attached to an adapter, lets it derive the commands it lacks from its SELECT.</summary>
    Public Class OleDbCommandBuilder
        Public Sub New(adapter As OleDbDataAdapter)
            adapter.Builder = Me
        End Sub
    End Class

End Namespace
