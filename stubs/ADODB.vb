' Stands in for ADODB, the Microsoft ActiveX Data Objects library (COM, Windows only): Connection,
' Recordset (client cursor), Field(s), Command and Property(ies) with the members the program
' calls, and ADO's enums with the values of its type library. The work is done over ADO.NET on
' the provider mapping of stubs/Provider.vb (SQLite for Jet/ACE files, MySql.Data for MSDASQL).
Imports System.Data.Common
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports CyviVan

Namespace Global.ADODB

#Region "Enums (values of the ADO 2.x type library)"
    Public Enum DataTypeEnum
        adEmpty = 0 : adTinyInt = 16 : adSmallInt = 2 : adInteger = 3 : adBigInt = 20
        adUnsignedTinyInt = 17 : adUnsignedSmallInt = 18 : adUnsignedInt = 19 : adUnsignedBigInt = 21
        adSingle = 4 : adDouble = 5 : adCurrency = 6 : adDecimal = 14 : adNumeric = 131
        adBoolean = 11 : adError = 10 : adUserDefined = 132 : adVariant = 12 : adIDispatch = 9
        adIUnknown = 13 : adGUID = 72 : adDate = 7 : adDBDate = 133 : adDBTime = 134
        adDBTimeStamp = 135 : adBSTR = 8 : adChar = 129 : adVarChar = 200 : adLongVarChar = 201
        adWChar = 130 : adVarWChar = 202 : adLongVarWChar = 203 : adBinary = 128
        adVarBinary = 204 : adLongVarBinary = 205 : adChapter = 136 : adFileTime = 64
        adPropVariant = 138 : adVarNumeric = 139 : adArray = 8192
    End Enum
    Public Enum CursorTypeEnum
        adOpenUnspecified = -1 : adOpenForwardOnly = 0 : adOpenKeyset = 1 : adOpenDynamic = 2 : adOpenStatic = 3
    End Enum
    Public Enum LockTypeEnum
        adLockUnspecified = -1 : adLockReadOnly = 1 : adLockPessimistic = 2 : adLockOptimistic = 3 : adLockBatchOptimistic = 4
    End Enum
    Public Enum CursorLocationEnum
        adUseNone = 1 : adUseServer = 2 : adUseClient = 3 : adUseClientBatch = 3
    End Enum
    Public Enum AffectEnum
        adAffectCurrent = 1 : adAffectGroup = 2 : adAffectAll = 3 : adAffectAllChapters = 4
    End Enum
    Public Enum SearchDirectionEnum
        adSearchForward = 1 : adSearchBackward = -1
    End Enum
    Public Enum ResyncEnum
        adResyncUnderlyingValues = 1 : adResyncAllValues = 2
    End Enum
    Public Enum ObjectStateEnum
        adStateClosed = 0 : adStateOpen = 1 : adStateConnecting = 2 : adStateExecuting = 4 : adStateFetching = 8
    End Enum
    Public Enum CommandTypeEnum
        adCmdUnspecified = -1 : adCmdText = 1 : adCmdTable = 2 : adCmdStoredProc = 4 : adCmdUnknown = 8 : adCmdFile = 256 : adCmdTableDirect = 512
    End Enum
    Public Enum ConnectModeEnum
        adModeUnknown = 0 : adModeRead = 1 : adModeWrite = 2 : adModeReadWrite = 3 : adModeShareDenyRead = 4
        adModeShareDenyWrite = 8 : adModeShareExclusive = 12 : adModeShareDenyNone = 16
    End Enum
    Public Enum PositionEnum
        adPosUnknown = -1 : adPosBOF = -2 : adPosEOF = -3
    End Enum
#End Region

    ''' <summary>ADO's errors as the program sees them: Err.Number / HResult carry ADO's codes.</summary>
    Friend Module AdoErrors
        Friend Const adErrNoCurrentRecord As Integer = -2146825267      ' 3021
        Friend Const adErrObjectClosed As Integer = -2146824584         ' 3704
        Friend Const adErrFeatureNotAvailable As Integer = -2146825037  ' 3251
        Friend Const adErrItemNotFound As Integer = -2146825023         ' 3265
        Friend Const adErrInvalidArgument As Integer = -2146825287      ' 3001
        Friend Const DB_E_ERRORSOCCURRED As Integer = -2147217887       ' multiple-step operation
        Friend Const DB_E_CANTLOCATEROW As Integer = -2147217864

        Friend Function Fail(message As String, hr As Integer) As COMException
            Return New COMException(message, hr)
        End Function

        ''' <summary>An engine error as ADO reports it: the provider's text with an OLE DB HRESULT.</summary>
        Friend Function FromEngine(ex As Exception) As Exception
            If TypeOf ex Is COMException Then Return ex
            Dim msg = ex.Message
            Dim hr = StubProvider.E_FAIL
            If Regex.IsMatch(msg, "no such table|doesn't exist", RegexOptions.IgnoreCase) Then
                hr = StubProvider.DB_E_NOTABLE
            ElseIf Regex.IsMatch(msg, "syntax error|no such column|Unknown column|near ""|misuse|wrong number", RegexOptions.IgnoreCase) Then
                hr = StubProvider.DB_E_ERRORSINCOMMAND
            End If
            Return New COMException(msg, hr)
        End Function
    End Module

#Region "Connection"
    Public Class Connection
        Friend Db As DbConnection
        Friend Tx As DbTransaction
        Private _cs As String = ""
        Private _props As Properties

        Public Property ConnectionString As String
            Get
                Return _cs
            End Get
            Set(value As String)
                _cs = If(value, "")
            End Set
        End Property
        Public Property Mode As ConnectModeEnum = ConnectModeEnum.adModeUnknown

        Public ReadOnly Property State As Integer
            Get
                Return If(Db IsNot Nothing AndAlso Db.State = ConnectionState.Open, ObjectStateEnum.adStateOpen, ObjectStateEnum.adStateClosed)
            End Get
        End Property

        Friend ReadOnly Property IsServer As Boolean
            Get
                Return StubProvider.IsMySql(Db)
            End Get
        End Property

        Public Sub Open(Optional ConnectionString As String = "", Optional UserID As String = "", Optional Password As String = "", Optional Options As Integer = -1)
            If ConnectionString <> "" Then Me.ConnectionString = ConnectionString
            If State = ObjectStateEnum.adStateOpen Then Throw Fail("Der Vorgang ist für ein geöffnetes Objekt nicht zulässig.", -2146824583)
            ' Mode and the UserID, Password and Options arguments are never passed on, so only the
            ' connection string opens the database. ADO passes a user and password given here to
            ' the provider, applies the share mode set in Mode (adModeShareExclusive, for
            ' instance) and honours adAsyncConnect.
            Db = StubProvider.OpenStubConnection(_cs)
            _props = Nothing
        End Sub

        Public Sub Close()
            ' Closing a connection that is already closed passes silently here, where ADO raises
            ' error 3704. A running transaction is dropped without an error here, while ADO
            ' refuses to close a connection with a transaction in progress.
            If Tx IsNot Nothing Then Tx.Dispose() : Tx = Nothing
            If Db IsNot Nothing Then Db.Close() : Db.Dispose()
            Db = Nothing
        End Sub

        Friend Sub EnsureOpen()
            If State <> ObjectStateEnum.adStateOpen Then Throw Fail("Der Vorgang ist für ein geschlossenes Objekt nicht zulässig.", adErrObjectClosed)
        End Sub

        ''' <summary>Runs a statement; a row-returning one gives an open Recordset.</summary>
        Public Function Execute(CommandText As String, Optional ByRef RecordsAffected As Object = Nothing, Optional Options As Integer = -1) As Recordset
            EnsureOpen()
            Dim pw = Regex.Match(If(CommandText, ""), "^\s*ALTER\s+DATABASE\s+PASSWORD\s+(\S+)\s+(\S+)\s*;?\s*$", RegexOptions.IgnoreCase)
            If pw.Success AndAlso StubProvider.IsSqlite(Db) Then
                StubProvider.SetPassword(Db, pw.Groups(1).Value, pw.Groups(2).Value)
                RecordsAffected = 0
                Return New Recordset()
            End If
            If StubProvider.IsSqlite(Db) Then
                Try
                    Dim n = StubProvider.ExecuteJetStatement(Db, CommandText, Tx)
                    If n >= 0 Then
                        RecordsAffected = n
                        Return New Recordset()
                    End If
                Catch ex As DbException
                    Throw FromEngine(ex)
                End Try
            End If
            ' Options is never read, so only text that starts with one of these words comes back
            ' with rows. ADO, told adCmdTable or adCmdTableDirect, opens a bare table name as that
            ' table; this code sends such a name to the engine as an action statement.
            If Regex.IsMatch(If(CommandText, ""), "^\s*\(?\s*(SELECT|SHOW|WITH|PRAGMA|DESCRIBE|EXPLAIN|TRANSFORM)\b", RegexOptions.IgnoreCase) Then
                Dim rs As New Recordset()
                rs.Open(CommandText, Me, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                RecordsAffected = -1
                Return rs
            End If
            Try
                Using cmd = StubProvider.NewCommand(Db, StubProvider.ToNativeSql(CommandText, Db), Tx)
                    RecordsAffected = cmd.ExecuteNonQuery()
                End Using
            Catch ex As DbException
                Throw FromEngine(ex)
            End Try
            Return New Recordset()
        End Function

        Public Function BeginTrans() As Integer
            EnsureOpen()
            Tx = Db.BeginTransaction()
            ' This always returns 1, whatever was begun before. ADO returns the nesting level of
            ' the transaction just begun.
            Return 1
        End Function

        Public Sub CommitTrans()
            If Tx Is Nothing Then Throw Fail("Keine Transaktion aktiv.", StubProvider.E_FAIL)
            Tx.Commit() : Tx.Dispose() : Tx = Nothing
        End Sub

        Public Sub RollbackTrans()
            If Tx Is Nothing Then Throw Fail("Keine Transaktion aktiv.", StubProvider.E_FAIL)
            Tx.Rollback() : Tx.Dispose() : Tx = Nothing
        End Sub

        ''' <summary>The provider's dynamic properties, as far as they are known here.</summary>
        Public ReadOnly Property Properties As Properties
            Get
                If _props Is Nothing Then
                    _props = New Properties()
                    Dim cs = StubProvider.ParseConnectionString(_cs)
                    For Each kv In cs
                        If Not kv.Key.Contains("password") AndAlso kv.Key <> "pwd" Then _props.Add(kv.Key, kv.Value)
                    Next
                    If Db IsNot Nothing Then
                        _props.Add("DBMS Name", If(IsServer, "MySQL", "SQLite (Jet/ACE stand-in)"))
                        _props.Add("DBMS Version", Db.ServerVersion)
                        _props.Add("Current Catalog", Db.Database)
                    End If
                    _props.Add("Mode", CInt(Mode))
                End If
                Return _props
            End Get
        End Property
    End Class

    Public Class ConnectionClass
        Inherits Connection
    End Class
#End Region

#Region "Properties"
    Public Class [Property]
        Public Property Name As String
        Public Property Value As Object
    End Class

    Public Class Properties
        Implements IEnumerable
        Private ReadOnly _items As New List(Of [Property])

        ''' <summary>The value of a property that was set, Nothing for one that was not.</summary>
        Friend Function ValueOf(name As String) As Object
            Dim p = _items.FirstOrDefault(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase))
            Return If(p Is Nothing, Nothing, p.Value)
        End Function

        Friend Function Add(name As String, value As Object) As [Property]
            Dim p = New [Property] With {.Name = name, .Value = value}
            _items.Add(p)
            Return p
        End Function

        ''' <summary>By index or name; an unknown name is added (the stand-in knows no fixed set).</summary>
        Default Public ReadOnly Property Item(Index As Object) As [Property]
            Get
                If TypeOf Index Is String Then
                    Dim p = _items.FirstOrDefault(Function(x) String.Equals(x.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                    If p Is Nothing Then p = Add(CStr(Index), Nothing)
                    Return p
                End If
                Return _items(CInt(Index))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class
#End Region

#Region "Command"
    Public Interface _Command
        Property CommandText As String
        Property CommandType As CommandTypeEnum
        Property ActiveConnection As Object
        Function Execute(Optional ByRef RecordsAffected As Object = Nothing, Optional ByRef Parameters As Object = Nothing, Optional Options As Integer = -1) As Recordset
    End Interface

    Public Class Command
        Implements _Command
        Public Property CommandText As String = "" Implements _Command.CommandText
        Public Property CommandType As CommandTypeEnum = CommandTypeEnum.adCmdText Implements _Command.CommandType
        Public Property ActiveConnection As Object Implements _Command.ActiveConnection

        Public Function Execute(Optional ByRef RecordsAffected As Object = Nothing, Optional ByRef Parameters As Object = Nothing, Optional Options As Integer = -1) As Recordset Implements _Command.Execute
            Dim c = TryCast(ActiveConnection, Connection)
            If c Is Nothing Then Throw Fail("Keine Verbindung für den Befehl.", -2146824577)
            ' Neither the Parameters argument nor CommandType is read, so the text always runs as
            ' Connection.Execute would run it. ADO fills the command's parameters from that array
            ' and handles adCmdTable or adCmdStoredProc text by its type.
            Return c.Execute(CommandText, RecordsAffected, Options)
        End Function
    End Class
#End Region

#Region "Field(s)"
    ''' <summary>One column of a Recordset, read and written on its current record.</summary>
    Public Class Field
        Implements IConvertible
        Friend ReadOnly Owner As Recordset
        Friend ReadOnly Ordinal As Integer
        Friend BaseTable As String = ""
        Friend BaseColumn As String = ""
        Friend IsKey As Boolean
        Friend IsAutoIncrement As Boolean
        Private ReadOnly _name As String
        Private ReadOnly _type As DataTypeEnum
        Private ReadOnly _size As Integer
        Friend _precision As Integer

        Friend Sub New(owner As Recordset, ordinal As Integer, name As String, type As DataTypeEnum, size As Integer)
            Me.Owner = owner : Me.Ordinal = ordinal : _name = name : _type = type : _size = size
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property
        Public ReadOnly Property Type As DataTypeEnum
            Get
                Return _type
            End Get
        End Property
        Public ReadOnly Property DefinedSize As Integer
            Get
                Return _size
            End Get
        End Property
        Public ReadOnly Property Precision As Byte
            Get
                Return CByte(Math.Min(255, _precision))
            End Get
        End Property
        Public Property Value As Object
            Get
                Return Owner.CurrentRow()(Ordinal)
            End Get
            Set(v As Object)
                Owner.SetValue(Me, v)
            End Set
        End Property

        Public Overrides Function ToString() As String
            Dim v = Value
            Return If(v Is DBNull.Value, "", Convert.ToString(v, CultureInfo.CurrentCulture))
        End Function

        ' Operators on the value, for rs!Name = ... and the like (late-bound in the program).
        Public Shared Operator =(a As Field, b As Object) As Object
            Return CompilerServices.Operators.CompareObjectEqual(a.Value, b, False)
        End Operator
        Public Shared Operator =(a As Object, b As Field) As Object
            Return CompilerServices.Operators.CompareObjectEqual(a, b.Value, False)
        End Operator
        Public Shared Operator =(a As Field, b As Field) As Object
            Return CompilerServices.Operators.CompareObjectEqual(a.Value, b.Value, False)
        End Operator
        Public Shared Operator <>(a As Field, b As Object) As Object
            Return CompilerServices.Operators.CompareObjectNotEqual(a.Value, b, False)
        End Operator
        Public Shared Operator <>(a As Object, b As Field) As Object
            Return CompilerServices.Operators.CompareObjectNotEqual(a, b.Value, False)
        End Operator
        Public Shared Operator <>(a As Field, b As Field) As Object
            Return CompilerServices.Operators.CompareObjectNotEqual(a.Value, b.Value, False)
        End Operator
        Public Shared Operator <(a As Field, b As Object) As Object
            Return CompilerServices.Operators.CompareObjectLess(a.Value, b, False)
        End Operator
        Public Shared Operator <(a As Object, b As Field) As Object
            Return CompilerServices.Operators.CompareObjectLess(a, b.Value, False)
        End Operator
        Public Shared Operator <(a As Field, b As Field) As Object
            Return CompilerServices.Operators.CompareObjectLess(a.Value, b.Value, False)
        End Operator
        Public Shared Operator >(a As Field, b As Object) As Object
            Return CompilerServices.Operators.CompareObjectGreater(a.Value, b, False)
        End Operator
        Public Shared Operator >(a As Object, b As Field) As Object
            Return CompilerServices.Operators.CompareObjectGreater(a, b.Value, False)
        End Operator
        Public Shared Operator >(a As Field, b As Field) As Object
            Return CompilerServices.Operators.CompareObjectGreater(a.Value, b.Value, False)
        End Operator
        Public Shared Operator <=(a As Field, b As Object) As Object
            Return CompilerServices.Operators.CompareObjectLessEqual(a.Value, b, False)
        End Operator
        Public Shared Operator <=(a As Object, b As Field) As Object
            Return CompilerServices.Operators.CompareObjectLessEqual(a, b.Value, False)
        End Operator
        Public Shared Operator <=(a As Field, b As Field) As Object
            Return CompilerServices.Operators.CompareObjectLessEqual(a.Value, b.Value, False)
        End Operator
        Public Shared Operator >=(a As Field, b As Object) As Object
            Return CompilerServices.Operators.CompareObjectGreaterEqual(a.Value, b, False)
        End Operator
        Public Shared Operator >=(a As Object, b As Field) As Object
            Return CompilerServices.Operators.CompareObjectGreaterEqual(a, b.Value, False)
        End Operator
        Public Shared Operator >=(a As Field, b As Field) As Object
            Return CompilerServices.Operators.CompareObjectGreaterEqual(a.Value, b.Value, False)
        End Operator
        Public Shared Operator &(a As Field, b As Object) As Object
            Return CompilerServices.Operators.ConcatenateObject(a.Value, b)
        End Operator
        Public Shared Operator &(a As Object, b As Field) As Object
            Return CompilerServices.Operators.ConcatenateObject(a, b.Value)
        End Operator
        Public Shared Operator &(a As Field, b As Field) As Object
            Return CompilerServices.Operators.ConcatenateObject(a.Value, b.Value)
        End Operator
        Public Shared Operator +(a As Field, b As Object) As Object
            Return CompilerServices.Operators.AddObject(a.Value, b)
        End Operator
        Public Shared Operator +(a As Object, b As Field) As Object
            Return CompilerServices.Operators.AddObject(a, b.Value)
        End Operator
        Public Shared Operator +(a As Field, b As Field) As Object
            Return CompilerServices.Operators.AddObject(a.Value, b.Value)
        End Operator
        Public Shared Operator -(a As Field, b As Object) As Object
            Return CompilerServices.Operators.SubtractObject(a.Value, b)
        End Operator
        Public Shared Operator -(a As Object, b As Field) As Object
            Return CompilerServices.Operators.SubtractObject(a, b.Value)
        End Operator
        Public Shared Operator -(a As Field, b As Field) As Object
            Return CompilerServices.Operators.SubtractObject(a.Value, b.Value)
        End Operator
        Public Shared Operator *(a As Field, b As Object) As Object
            Return CompilerServices.Operators.MultiplyObject(a.Value, b)
        End Operator
        Public Shared Operator *(a As Object, b As Field) As Object
            Return CompilerServices.Operators.MultiplyObject(a, b.Value)
        End Operator
        Public Shared Operator *(a As Field, b As Field) As Object
            Return CompilerServices.Operators.MultiplyObject(a.Value, b.Value)
        End Operator
        Public Shared Operator /(a As Field, b As Object) As Object
            Return CompilerServices.Operators.DivideObject(a.Value, b)
        End Operator
        Public Shared Operator /(a As Object, b As Field) As Object
            Return CompilerServices.Operators.DivideObject(a, b.Value)
        End Operator
        Public Shared Operator /(a As Field, b As Field) As Object
            Return CompilerServices.Operators.DivideObject(a.Value, b.Value)
        End Operator

        ' The value stands for the field where the program uses a field in place of its value
        ' (rs!Name, rs("x") in an expression), as ADO's default property Value does.
        Private Function V() As IConvertible
            Dim o = Value
            Return If(TryCast(o, IConvertible), CType(o.ToString(), IConvertible))
        End Function
        Public Function GetTypeCode() As TypeCode Implements IConvertible.GetTypeCode
            Return V().GetTypeCode()
        End Function
        Public Function ToBoolean(p As IFormatProvider) As Boolean Implements IConvertible.ToBoolean
            Return V().ToBoolean(p)
        End Function
        Public Function ToChar(p As IFormatProvider) As Char Implements IConvertible.ToChar
            Return V().ToChar(p)
        End Function
        Public Function ToSByte(p As IFormatProvider) As SByte Implements IConvertible.ToSByte
            Return V().ToSByte(p)
        End Function
        Public Function ToByte(p As IFormatProvider) As Byte Implements IConvertible.ToByte
            Return V().ToByte(p)
        End Function
        Public Function ToInt16(p As IFormatProvider) As Short Implements IConvertible.ToInt16
            Return V().ToInt16(p)
        End Function
        Public Function ToUInt16(p As IFormatProvider) As UShort Implements IConvertible.ToUInt16
            Return V().ToUInt16(p)
        End Function
        Public Function ToInt32(p As IFormatProvider) As Integer Implements IConvertible.ToInt32
            Return V().ToInt32(p)
        End Function
        Public Function ToUInt32(p As IFormatProvider) As UInteger Implements IConvertible.ToUInt32
            Return V().ToUInt32(p)
        End Function
        Public Function ToInt64(p As IFormatProvider) As Long Implements IConvertible.ToInt64
            Return V().ToInt64(p)
        End Function
        Public Function ToUInt64(p As IFormatProvider) As ULong Implements IConvertible.ToUInt64
            Return V().ToUInt64(p)
        End Function
        Public Function ToSingle(p As IFormatProvider) As Single Implements IConvertible.ToSingle
            Return V().ToSingle(p)
        End Function
        Public Function ToDouble(p As IFormatProvider) As Double Implements IConvertible.ToDouble
            Return V().ToDouble(p)
        End Function
        Public Function ToDecimal(p As IFormatProvider) As Decimal Implements IConvertible.ToDecimal
            Return V().ToDecimal(p)
        End Function
        Public Function ToDateTime(p As IFormatProvider) As Date Implements IConvertible.ToDateTime
            Return V().ToDateTime(p)
        End Function
        Public Function ToString1(p As IFormatProvider) As String Implements IConvertible.ToString
            Return V().ToString(p)
        End Function
        Public Function ToType(t As Type, p As IFormatProvider) As Object Implements IConvertible.ToType
            Return V().ToType(t, p)
        End Function
    End Class

    Public Class Fields
        Implements IEnumerable
        Friend ReadOnly Items As New List(Of Field)

        Default Public ReadOnly Property Item(Index As Object) As Field
            Get
                If TypeOf Index Is String Then
                    Dim f = Items.FirstOrDefault(Function(x) String.Equals(x.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                    If f Is Nothing Then
                        ' "Tabelle.Feld" as Jet names the columns of a join
                        f = Items.FirstOrDefault(Function(x) String.Equals(x.BaseTable & "." & x.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                    End If
                    If f Is Nothing Then Throw Fail("Das Objekt '" & CStr(Index) & "' wurde in der Auflistung nicht gefunden.", adErrItemNotFound)
                    Return f
                End If
                Dim i = CInt(Index)
                If i < 0 OrElse i >= Items.Count Then Throw Fail("Das Element wurde in der Auflistung nicht gefunden (Index " & i & ").", adErrItemNotFound)
                Return Items(i)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.GetEnumerator()
        End Function
    End Class
#End Region

#Region "Recordset"
    ''' <summary>
    ''' A client-side cursor: the whole result is read into a DataTable on Open. Changes are written
    ''' to the table they came from on Update, on leaving the record, and on UpdateBatch (with
    ''' adLockBatchOptimistic only on UpdateBatch), by the primary key or, without one, by all
    ''' original values, as ADO's client cursor engine does.
    ''' </summary>
    Public Class Recordset
        Implements IEnumerable

        Private _conn As Connection
        Private _activeConnection As Object
        Private _table As DataTable
        Private _rows As New List(Of DataRow)
        Private _pos As Integer
        Private _currentDeleted As Boolean
        Private ReadOnly _pending As New List(Of DataRow)
        Private ReadOnly _fields As New Fields()
        Private _open As Boolean
        Private _sql As String = ""

        Public Property CursorLocation As CursorLocationEnum = CursorLocationEnum.adUseServer
        Friend CursorType As CursorTypeEnum = CursorTypeEnum.adOpenForwardOnly
        Friend LockType As LockTypeEnum = LockTypeEnum.adLockReadOnly

        Public Property ActiveConnection As Object
            Get
                Return If(_conn, _activeConnection)
            End Get
            Set(value As Object)
                _activeConnection = value
            End Set
        End Property

        Public ReadOnly Property State As Integer
            Get
                Return If(_open, ObjectStateEnum.adStateOpen, ObjectStateEnum.adStateClosed)
            End Get
        End Property

        Public ReadOnly Property Fields As Fields
            Get
                Return _fields
            End Get
        End Property

        ''' <summary>rs("x"), rs(0), rs!x: the Field, as an Object as through ADO's late-bound default.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                Return _fields(Index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _fields.GetEnumerator()
        End Function

        Private ReadOnly Property Server As Boolean
            Get
                Return _conn IsNot Nothing AndAlso _conn.IsServer
            End Get
        End Property

        Public Sub Open(Optional Source As Object = Nothing, Optional ActiveConnection As Object = Nothing,
                        Optional CursorType As CursorTypeEnum = CursorTypeEnum.adOpenUnspecified,
                        Optional LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified, Optional Options As Integer = -1)
            If _open Then Throw Fail("Der Vorgang ist für ein geöffnetes Objekt nicht zulässig.", -2146824583)
            If Source IsNot Nothing Then _sql = CStr(Source)
            If ActiveConnection Is Nothing Then ActiveConnection = _activeConnection
            If TypeOf ActiveConnection Is String Then
                Dim c As New Connection()
                c.Open(CStr(ActiveConnection))
                ActiveConnection = c
            End If
            _conn = TryCast(ActiveConnection, Connection)
            If _conn Is Nothing Then Throw Fail("Die Verbindung kann nicht verwendet werden, um diesen Vorgang auszuführen.", -2146824577)
            _conn.EnsureOpen()
            ' CursorType and CursorLocation are kept but never consulted below. Every Recordset
            ' holds all its rows in memory and moves backward as freely as forward, where ADO
            ' refuses MovePrevious on a forward-only cursor.
            If CursorType <> CursorTypeEnum.adOpenUnspecified Then Me.CursorType = CursorType
            If LockType <> LockTypeEnum.adLockUnspecified Then Me.LockType = LockType
            Load()
            _open = True
        End Sub

        Private Sub Load()
            Dim sql = _sql.Trim()
            If Not Regex.IsMatch(sql, "\s") AndAlso Not sql.StartsWith("(") Then sql = "SELECT * FROM [" & sql.Trim("["c, "]"c) & "]"
            sql = StubProvider.ToNativeSql(sql, _conn.Db)
            _fields.Items.Clear()
            _table = New DataTable()
            _rows = New List(Of DataRow)
            _pending.Clear()
            _pos = 0 : _currentDeleted = False
            Try
                Using cmd = StubProvider.NewCommand(_conn.Db, sql, _conn.Tx)
                    Using rd = cmd.ExecuteReader()
                        Dim schema As DataTable = Nothing
                        Try
                            schema = rd.GetSchemaTable()
                        Catch
                        End Try
                        Dim firstRow As Object() = Nothing
                        Dim hasRow = rd.Read()
                        If hasRow Then
                            firstRow = New Object(rd.FieldCount - 1) {}
                            rd.GetValues(firstRow)
                        End If
                        For i = 0 To rd.FieldCount - 1
                            AddField(rd, schema, i, If(firstRow Is Nothing, Nothing, firstRow(i)))
                        Next
                        If hasRow Then
                            AddRow(firstRow)
                            While rd.Read()
                                Dim vals(rd.FieldCount - 1) As Object
                                rd.GetValues(vals)
                                AddRow(vals)
                            End While
                        End If
                    End Using
                End Using
            Catch ex As DbException
                Throw FromEngine(ex)
            End Try
            _table.AcceptChanges()
            For Each r As DataRow In _table.Rows
                _rows.Add(r)
            Next
        End Sub

        Private Sub AddField(rd As DbDataReader, schema As DataTable, i As Integer, sample As Object)
            Dim name = rd.GetName(i)
            Dim decl = ""
            Try
                decl = rd.GetDataTypeName(i)
            Catch
            End Try
            Dim srow As DataRow = If(schema IsNot Nothing AndAlso i < schema.Rows.Count, schema.Rows(i), Nothing)
            Dim netType As Type = If(sample IsNot Nothing AndAlso sample IsNot DBNull.Value, sample.GetType(), Nothing)
            If netType Is Nothing Then
                Try
                    netType = rd.GetFieldType(i)
                Catch
                    netType = GetType(String)
                End Try
            End If
            Dim size, prec, scale As Integer
            If Server AndAlso srow IsNot Nothing Then
                ' MySQL: the reader's type name lacks the length, the schema has it
                decl = Col(srow, "DataTypeName", decl)
                Dim colSize = CInt(Val(Col(srow, "ColumnSize", "0")))
                ' A TEXT/LONGTEXT column (a memo) comes as VARCHAR with IsLong and no size.
                If Col(srow, "IsLong", "False") = "True" AndAlso Regex.IsMatch(decl, "^(VAR)?CHAR$", RegexOptions.IgnoreCase) Then decl = "LONGTEXT"
                If Regex.IsMatch(decl, "^(VAR)?CHAR$", RegexOptions.IgnoreCase) Then decl &= "(" & colSize & ")"
                If Regex.IsMatch(decl, "^(DECIMAL|NUMERIC)$", RegexOptions.IgnoreCase) Then decl &= "(" & CInt(Val(Col(srow, "NumericPrecision", "18"))) & "," & CInt(Val(Col(srow, "NumericScale", "0"))) & ")"
                If decl.ToUpperInvariant().EndsWith("TEXT") AndAlso colSize > 0 AndAlso colSize <= 255 AndAlso decl.ToUpperInvariant() <> "TINYTEXT" Then decl = "VARCHAR(" & colSize & ")"
                If netType Is GetType(UInteger) OrElse netType Is GetType(UShort) OrElse netType Is GetType(Byte) OrElse netType Is GetType(ULong) Then decl &= " UNSIGNED"
            End If
            Dim ado = StubProvider.AdoTypeOf(decl, netType, size, prec, scale, Server)
            Dim f As New Field(Me, i, name, CType(ado, DataTypeEnum), size)
            f._precision = prec
            If srow IsNot Nothing Then
                f.BaseTable = Col(srow, "BaseTableName", "")
                f.BaseColumn = Col(srow, "BaseColumnName", "")
                f.IsKey = Col(srow, "IsKey", "False") = "True"
                f.IsAutoIncrement = Col(srow, "IsAutoIncrement", "False") = "True"
            End If
            Dim colName = name
            While _table.Columns.Contains(colName)
                colName &= "_"
            End While
            Dim dataType = If(String.IsNullOrEmpty(f.BaseColumn) AndAlso Not Server AndAlso decl = "", GetType(Object), StubProvider.NetTypeOf(ado))
            _table.Columns.Add(colName, dataType)
            _fields.Items.Add(f)
        End Sub

        Private Shared Function Col(r As DataRow, name As String, def As String) As String
            If Not r.Table.Columns.Contains(name) OrElse r(name) Is DBNull.Value Then Return def
            Return Convert.ToString(r(name), CultureInfo.InvariantCulture)
        End Function

        Private Sub AddRow(vals As Object())
            Dim r = _table.NewRow()
            For i = 0 To vals.Length - 1
                Try
                    r(i) = StubProvider.ConvertValue(vals(i), _table.Columns(i).DataType, Server)
                Catch
                    r(i) = DBNull.Value
                End Try
            Next
            _table.Rows.Add(r)
        End Sub

        Public Sub Close()
            If Not _open Then Throw Fail("Der Vorgang ist für ein geschlossenes Objekt nicht zulässig.", adErrObjectClosed)
            _open = False
            ' Pending changes are dropped without an error whatever the lock type. ADO raises an
            ' error when an edit is still in progress in immediate update mode, and drops changes
            ' silently only in batch update mode.
            _pending.Clear()
            _rows.Clear()
            _fields.Items.Clear()
            _table = Nothing
        End Sub

        Private Sub EnsureOpen()
            If Not _open Then Throw Fail("Der Vorgang ist für ein geschlossenes Objekt nicht zulässig.", adErrObjectClosed)
        End Sub

        Private Sub EnsureUpdatable()
            EnsureOpen()
            If LockType = LockTypeEnum.adLockReadOnly Then Throw Fail("Das aktuelle Recordset unterstützt das Aktualisieren nicht. Dies ist möglicherweise eine Einschränkung des Providers oder des gewählten Sperrtyps.", adErrFeatureNotAvailable)
        End Sub

        Friend Function CurrentRow() As DataRow
            EnsureOpen()
            If _currentDeleted Then Throw Fail("Der Datensatz wurde gelöscht.", -2146825270)
            If _pos < 0 OrElse _pos >= _rows.Count Then Throw Fail("Entweder BOF oder EOF ist True, oder der aktuelle Datensatz wurde gelöscht. Der angeforderte Vorgang benötigt einen aktuellen Datensatz.", adErrNoCurrentRecord)
            Return _rows(_pos)
        End Function

        Friend Sub SetValue(f As Field, v As Object)
            EnsureUpdatable()
            Dim r = CurrentRow()
            Dim t = _table.Columns(f.Ordinal).DataType
            Dim nv As Object
            Try
                If TypeOf v Is Field Then v = DirectCast(v, Field).Value
                nv = If(t Is GetType(Object), If(v, DBNull.Value), StubProvider.ConvertValue(v, t, Server))
            Catch ex As Exception
                Throw Fail("Der Wert für das Feld '" & f.Name & "' hat den falschen Typ: " & ex.Message, DB_E_ERRORSOCCURRED)
            End Try
            If TypeOf nv Is String AndAlso (f.Type = DataTypeEnum.adVarWChar OrElse f.Type = DataTypeEnum.adWChar OrElse f.Type = DataTypeEnum.adVarChar) AndAlso
               f.DefinedSize > 0 AndAlso CStr(nv).Length > f.DefinedSize Then
                Throw Fail("Der Wert für das Feld '" & f.Name & "' ist zu lang (höchstens " & f.DefinedSize & " Zeichen).", DB_E_ERRORSOCCURRED)
            End If
            If nv Is DBNull.Value AndAlso f.Type = DataTypeEnum.adBoolean AndAlso Not Server Then nv = False
            r(f.Ordinal) = nv
            If Not _pending.Contains(r) Then _pending.Add(r)
        End Sub

        ' ---------------------------------------------------------------- position
        Public ReadOnly Property EOF As Boolean
            Get
                EnsureOpen()
                Return Not _currentDeleted AndAlso _pos >= _rows.Count
            End Get
        End Property

        Public ReadOnly Property BOF As Boolean
            Get
                EnsureOpen()
                Return (_pos < 0 AndAlso Not _currentDeleted) OrElse _rows.Count = 0
            End Get
        End Property

        Public ReadOnly Property RecordCount As Integer
            Get
                EnsureOpen()
                ' This gives the number of held rows for every cursor type. ADO gives -1 when it
                ' cannot tell the count, as with a forward-only cursor.
                Return _rows.Count
            End Get
        End Property

        Public Property AbsolutePosition As Integer
            Get
                EnsureOpen()
                If _rows.Count = 0 Then Return PositionEnum.adPosUnknown
                If _pos < 0 Then Return PositionEnum.adPosBOF
                If _pos >= _rows.Count Then Return PositionEnum.adPosEOF
                Return _pos + 1
            End Get
            Set(value As Integer)
                EnsureOpen()
                If value < 1 OrElse value > _rows.Count Then Throw Fail("Das Argument hat den falschen Typ, liegt außerhalb des zulässigen Bereichs oder steht im Konflikt mit einem anderen.", adErrInvalidArgument)
                LeaveRecord()
                _pos = value - 1
            End Set
        End Property

        Private Sub LeaveRecord()
            If LockType <> LockTypeEnum.adLockBatchOptimistic Then WritePending()
            _currentDeleted = False
        End Sub

        Public Sub MoveFirst()
            EnsureOpen()
            LeaveRecord()
            _pos = 0
        End Sub

        Public Sub MoveLast()
            EnsureOpen()
            LeaveRecord()
            _pos = _rows.Count - 1
        End Sub

        Public Sub MoveNext()
            EnsureOpen()
            If EOF Then Throw Fail("Entweder BOF oder EOF ist True, oder der aktuelle Datensatz wurde gelöscht.", adErrNoCurrentRecord)
            Dim wasDeleted = _currentDeleted
            LeaveRecord()
            If Not wasDeleted Then _pos += 1
            If _pos > _rows.Count Then _pos = _rows.Count
        End Sub

        Public Sub MovePrevious()
            EnsureOpen()
            If _pos < 0 AndAlso Not _currentDeleted Then Throw Fail("Entweder BOF oder EOF ist True, oder der aktuelle Datensatz wurde gelöscht.", adErrNoCurrentRecord)
            LeaveRecord()
            _pos -= 1
            If _pos < -1 Then _pos = -1
        End Sub

        Public Sub Move(NumRecords As Integer, Optional Start As Object = Nothing)
            ' Start is not read, so the move always counts from the current record. ADO counts
            ' from the bookmark passed in Start, such as adBookmarkFirst or adBookmarkLast.
            EnsureOpen()
            Dim wasDeleted = _currentDeleted
            LeaveRecord()
            If wasDeleted AndAlso NumRecords > 0 Then NumRecords -= 1
            _pos = Math.Max(-1, Math.Min(_rows.Count, _pos + NumRecords))
        End Sub

        ''' <summary>Find "Feld op Wert" (=, <>, <, >, <=, >=, LIKE) from the current record on.</summary>
        Public Sub Find(Criteria As String, Optional SkipRecords As Integer = 0,
                        Optional SearchDirection As SearchDirectionEnum = SearchDirectionEnum.adSearchForward, Optional Start As Object = Nothing)
            EnsureOpen()
            Dim m = Regex.Match(Criteria, "^\s*\[?(.+?)\]?\s*(<>|<=|>=|=|<|>|\bLIKE\b)\s*(.*?)\s*$", RegexOptions.IgnoreCase)
            If Not m.Success Then Throw Fail("Ungültiges Suchkriterium: " & Criteria, adErrInvalidArgument)
            Dim f = _fields(m.Groups(1).Value.Trim())
            Dim op = m.Groups(2).Value.ToUpperInvariant()
            Dim raw = m.Groups(3).Value
            Dim target As Object
            If raw.StartsWith("'") OrElse raw.StartsWith("""") Then
                target = raw.Substring(1, Math.Max(0, raw.Length - 2)).Replace("''", "'")
            ElseIf raw.StartsWith("#") Then
                Dim d As DateTime
                StubProvider.TryAccessDate(raw.Trim("#"c), d)
                target = d
            ElseIf raw.ToUpperInvariant() = "NULL" Then
                target = DBNull.Value
            Else
                target = raw
            End If
            Dim wasDeleted = _currentDeleted
            LeaveRecord()
            Dim dirStep = If(SearchDirection = SearchDirectionEnum.adSearchBackward, -1, 1)
            Dim i = _pos + SkipRecords * dirStep
            If wasDeleted AndAlso dirStep < 0 Then i -= 1
            ' A numeric Start is taken as a 1-based record number here, and any other Start is
            ' ignored. ADO reads Start as a bookmark: adBookmarkCurrent (0) begins at the current
            ' record and adBookmarkLast (2) at the last. Here 0 begins before the first row, so
            ' with SkipRecords 0 the loop never runs and the search ends at EOF or BOF. A Start of
            ' 2 begins at the second row.
            If Start IsNot Nothing AndAlso Not TypeOf Start Is Reflection.Missing AndAlso IsNumeric(Start) Then i = CInt(Start) - 1 + SkipRecords * dirStep
            While i >= 0 AndAlso i < _rows.Count
                If Matches(_rows(i)(f.Ordinal), op, target) Then
                    _pos = i
                    Exit Sub
                End If
                i += dirStep
            End While
            _pos = If(dirStep > 0, _rows.Count, -1)
        End Sub

        Private Shared Function Matches(v As Object, op As String, target As Object) As Boolean
            If v Is DBNull.Value OrElse target Is DBNull.Value Then
                Return (op = "=" AndAlso v Is DBNull.Value AndAlso target Is DBNull.Value) OrElse (op = "<>" AndAlso (v Is DBNull.Value) <> (target Is DBNull.Value))
            End If
            If op = "LIKE" Then Return StubProvider.JetLike(Convert.ToString(v, CultureInfo.CurrentCulture), Convert.ToString(target).Replace("*", "%"))
            Dim c As Integer
            Try
                If TypeOf v Is String Then
                    c = String.Compare(CStr(v), Convert.ToString(target, CultureInfo.CurrentCulture), CultureInfo.CurrentCulture, CompareOptions.IgnoreCase)
                ElseIf TypeOf v Is DateTime Then
                    c = DirectCast(v, DateTime).CompareTo(If(TypeOf target Is DateTime, DirectCast(target, DateTime), CDate(target)))
                ElseIf TypeOf v Is Boolean Then
                    c = If(CBool(v) = CBool(target), 0, 1)
                Else
                    Dim t = If(TypeOf target Is String, Double.Parse(CStr(target), CultureInfo.InvariantCulture), Convert.ToDouble(target))
                    c = Convert.ToDouble(v).CompareTo(t)
                End If
            Catch
                Return False
            End Try
            Select Case op
                Case "=" : Return c = 0
                Case "<>" : Return c <> 0
                Case "<" : Return c < 0
                Case ">" : Return c > 0
                Case "<=" : Return c <= 0
                Case Else : Return c >= 0
            End Select
        End Function

        ' ---------------------------------------------------------------- changes
        Public Sub AddNew(Optional FieldList As Object = Nothing, Optional Values As Object = Nothing)
            EnsureUpdatable()
            LeaveRecord()
            Dim r = _table.NewRow()
            For i = 0 To _fields.Count - 1
                If _fields.Items(i).Type = DataTypeEnum.adBoolean AndAlso Not Server Then r(i) = False
            Next
            _table.Rows.Add(r)
            _rows.Add(r)
            _pos = _rows.Count - 1
            _pending.Add(r)
            ' Missing.Value (an omitted argument passed on) is no field list.
            If FieldList IsNot Nothing AndAlso Not TypeOf FieldList Is Reflection.Missing Then Update(FieldList, Values)
        End Sub

        Public Sub Update(Optional Fields As Object = Nothing, Optional Values As Object = Nothing)
            EnsureUpdatable()
            If Fields IsNot Nothing Then
                If TypeOf Fields Is Array Then
                    Dim fa = DirectCast(Fields, Array), va = DirectCast(Values, Array)
                    For i = 0 To fa.Length - 1
                        _fields(fa.GetValue(i)).Value = va.GetValue(i)
                    Next
                Else
                    _fields(Fields).Value = Values
                End If
            End If
            If LockType <> LockTypeEnum.adLockBatchOptimistic Then WritePending()
        End Sub

        Public Sub UpdateBatch(Optional AffectRecords As AffectEnum = AffectEnum.adAffectAll)
            EnsureUpdatable()
            ' AffectRecords is not read, so every pending row is written. ADO with adAffectCurrent
            ' writes only the current record's changes.
            WritePending()
        End Sub

        Public Sub CancelUpdate()
            EnsureOpen()
            If _pos >= 0 AndAlso _pos < _rows.Count Then CancelRow(_rows(_pos))
        End Sub

        Public Sub CancelBatch(Optional AffectRecords As AffectEnum = AffectEnum.adAffectAll)
            EnsureOpen()
            ' AffectRecords is not read here either, so every pending row is reverted. ADO with
            ' adAffectCurrent cancels only the current record's pending changes.
            For Each r In _pending.ToList()
                CancelRow(r)
            Next
        End Sub

        Private Sub CancelRow(r As DataRow)
            If Not _pending.Contains(r) Then Exit Sub
            _pending.Remove(r)
            If r.RowState = DataRowState.Added Then
                Dim i = _rows.IndexOf(r)
                _rows.Remove(r)
                _table.Rows.Remove(r)
                If i >= 0 AndAlso _pos >= i Then _pos = Math.Max(If(_rows.Count = 0, 0, -1), Math.Min(_pos, _rows.Count - 1))
            ElseIf r.RowState = DataRowState.Deleted Then
                r.RejectChanges()
                _rows.Insert(Math.Max(0, Math.Min(_pos, _rows.Count)), r)
            Else
                r.RejectChanges()
            End If
        End Sub

        Public Sub Delete(Optional AffectRecords As AffectEnum = AffectEnum.adAffectCurrent)
            EnsureUpdatable()
            Dim r = CurrentRow()
            If AffectRecords = AffectEnum.adAffectAll Then
                For Each x In _rows.ToList()
                    DeleteRow(x)
                Next
                _pos = 0
            Else
                DeleteRow(r)
                _currentDeleted = True
            End If
            If LockType <> LockTypeEnum.adLockBatchOptimistic Then WritePending()
        End Sub

        Private Sub DeleteRow(r As DataRow)
            _rows.Remove(r)
            If r.RowState = DataRowState.Added Then
                _pending.Remove(r)
                _table.Rows.Remove(r)
            Else
                If r.RowState = DataRowState.Modified Then
                    ' the record is deleted as it is stored
                    r.RejectChanges()
                End If
                r.Delete()
                If Not _pending.Contains(r) Then _pending.Add(r)
            End If
        End Sub

        Public Sub Requery(Optional Options As Integer = -1)
            EnsureOpen()
            WritePending()
            Load()
        End Sub

        Public Sub Resync(Optional AffectRecords As AffectEnum = AffectEnum.adAffectAll, Optional ResyncValues As ResyncEnum = ResyncEnum.adResyncAllValues)
            EnsureOpen()
            Dim keep = _pos
            ' Resync here discards pending changes and runs the whole query again. Rows added
            ' elsewhere therefore appear, and the position is kept by number only. ADO's Resync
            ' re-reads the values of the existing records without running the command again, and
            ' it shows no new rows.
            _pending.Clear()
            Load()
            _pos = Math.Min(keep, _rows.Count)
        End Sub

        ''' <summary>Writes the pending inserts, changes and deletions to their tables.</summary>
        Private Sub WritePending()
            If _pending.Count = 0 Then Exit Sub
            Dim work = _pending.ToList()
            For Each r In work
                Try
                    Select Case r.RowState
                        Case DataRowState.Added : WriteInsert(r)
                        Case DataRowState.Modified : WriteUpdate(r)
                        Case DataRowState.Deleted : WriteDelete(r)
                    End Select
                Catch ex As DbException
                    Throw FromEngine(ex)
                End Try
                _pending.Remove(r)
                If r.RowState = DataRowState.Deleted Then
                    r.AcceptChanges()
                Else
                    r.AcceptChanges()
                End If
            Next
        End Sub

        ''' <summary>The tables the fields come from, each with its fields.</summary>
        Private Function Targets() As List(Of KeyValuePair(Of String, List(Of Field)))
            Dim res As New List(Of KeyValuePair(Of String, List(Of Field)))
            For Each f In _fields.Items
                Dim t = f.BaseTable
                If t = "" Then
                    t = SingleTableOfSql()
                    If t = "" Then Continue For
                    f.BaseTable = t
                    If f.BaseColumn = "" Then f.BaseColumn = f.Name
                End If
                Dim idx = res.FindIndex(Function(x) String.Equals(x.Key, t, StringComparison.OrdinalIgnoreCase))
                If idx < 0 Then
                    res.Add(New KeyValuePair(Of String, List(Of Field))(t, New List(Of Field)))
                    idx = res.Count - 1
                End If
                res(idx).Value.Add(f)
            Next
            If res.Count = 0 Then Throw Fail("Die Datenquelle dieses Recordsets kann nicht aktualisiert werden.", adErrFeatureNotAvailable)
            Return res
        End Function

        Private Function SingleTableOfSql() As String
            Dim m = Regex.Match(_sql, "\bFROM\s+(\[[^\]]+\]|`[^`]+`|[\w\.äöüÄÖÜß$]+)\s*(?:$|;|\bWHERE\b|\bORDER\b|\bGROUP\b|\bAS\b\s*\w+\s*(?:$|\bWHERE\b|\bORDER\b))", RegexOptions.IgnoreCase)
            If Not m.Success Then Return ""
            Return m.Groups(1).Value.Trim("["c, "]"c, "`"c)
        End Function

        Private Function Q(name As String) As String
            Return StubProvider.QuoteName(name, _conn.Db)
        End Function

        Private Function Run(sql As String, values As List(Of Object)) As Integer
            Using cmd = StubProvider.NewCommand(_conn.Db, sql, _conn.Tx, values.ToArray())
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Private Sub WriteInsert(r As DataRow)
            For Each target In Targets()
                Dim cols As New List(Of String), vals As New List(Of Object)
                For Each f In target.Value
                    If f.IsAutoIncrement AndAlso r(f.Ordinal) Is DBNull.Value Then Continue For
                    If r(f.Ordinal) Is DBNull.Value Then Continue For
                    cols.Add(Q(f.BaseColumn))
                    vals.Add(r(f.Ordinal))
                Next
                Dim sql As String
                If cols.Count = 0 Then
                    sql = If(Server, "INSERT INTO " & Q(target.Key) & " () VALUES ()", "INSERT INTO " & Q(target.Key) & " DEFAULT VALUES")
                Else
                    sql = "INSERT INTO " & Q(target.Key) & " (" & String.Join(", ", cols) & ") VALUES (" & String.Join(", ", cols.Select(Function(c, i) "@p" & i)) & ")"
                End If
                Run(sql, vals)
                Dim auto = target.Value.FirstOrDefault(Function(f) f.IsAutoIncrement AndAlso r(f.Ordinal) Is DBNull.Value)
                If auto IsNot Nothing Then
                    Dim id = StubProvider.Scalar(_conn.Db, If(Server, "SELECT LAST_INSERT_ID()", "SELECT last_insert_rowid()"))
                    r(auto.Ordinal) = StubProvider.ConvertValue(id, _table.Columns(auto.Ordinal).DataType, Server)
                End If
            Next
        End Sub

        Private Function WhereOf(r As DataRow, fields As List(Of Field), values As List(Of Object)) As String
            Dim keys = fields.Where(Function(f) f.IsKey).ToList()
            If keys.Count = 0 Then keys = fields.Where(Function(f) f.Type <> DataTypeEnum.adLongVarWChar AndAlso f.Type <> DataTypeEnum.adLongVarBinary).ToList()
            Dim parts As New List(Of String)
            For Each f In keys
                Dim ov = r(f.Ordinal, DataRowVersion.Original)
                If ov Is DBNull.Value Then
                    parts.Add(Q(f.BaseColumn) & " IS NULL")
                Else
                    parts.Add(Q(f.BaseColumn) & " = @p" & values.Count)
                    values.Add(ov)
                End If
            Next
            Return String.Join(" AND ", parts)
        End Function

        Private Sub WriteUpdate(r As DataRow)
            For Each target In Targets()
                Dim sets As New List(Of String), vals As New List(Of Object)
                For Each f In target.Value
                    If Not Equals(r(f.Ordinal, DataRowVersion.Original), r(f.Ordinal, DataRowVersion.Current)) Then
                        sets.Add(Q(f.BaseColumn) & " = @p" & vals.Count)
                        vals.Add(r(f.Ordinal))
                    End If
                Next
                ' Update writes a row of one table even with every value as stored, as the provider does.
                If sets.Count = 0 AndAlso Targets().Count = 1 Then sets.Add(Q(target.Value(0).BaseColumn) & " = " & Q(target.Value(0).BaseColumn))
                If sets.Count = 0 Then Continue For
                Dim where = WhereOf(r, target.Value, vals)
                If Run("UPDATE " & Q(target.Key) & " SET " & String.Join(", ", sets) & " WHERE " & where, vals) = 0 Then
                    Throw Fail("Die Zeile kann für die Aktualisierung nicht gefunden werden. Einige Werte wurden seit dem letzten Lesen möglicherweise geändert.", DB_E_CANTLOCATEROW)
                End If
            Next
        End Sub

        Private Sub WriteDelete(r As DataRow)
            Dim target = Targets()(0)
            Dim vals As New List(Of Object)
            Dim where = WhereOf(r, target.Value, vals)
            Dim sql = "DELETE FROM " & Q(target.Key) & " WHERE " & where
            If Not target.Value.Any(Function(f) f.IsKey) Then sql &= If(Server, " LIMIT 1", "")
            If Not Server AndAlso Not target.Value.Any(Function(f) f.IsKey) Then
                sql = "DELETE FROM " & Q(target.Key) & " WHERE rowid IN (SELECT rowid FROM " & Q(target.Key) & " WHERE " & where & " LIMIT 1)"
            End If
            If Run(sql, vals) = 0 Then Throw Fail("Die zu löschende Zeile kann nicht gefunden werden.", DB_E_CANTLOCATEROW)
        End Sub
    End Class

    Public Class RecordsetClass
        Inherits Recordset
    End Class
#End Region

End Namespace
