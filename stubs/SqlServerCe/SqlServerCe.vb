' Stand-in for System.Data.SqlServerCe (SQL Server Compact), which Linux lacks: the members that the
' timer suite's table adapters, TableAdapterManager and TcDbClassLite call, handed on to SQLite
' through Mono.Data.Sqlite on the same file (Data\DB_Timer.sdf). Bit columns keep the text the
' programs write ('True'/'False', so IsUse='True' and IsUse<>'True' compare as in SQL CE) and date
' columns the date text; both are read back as Boolean and DateTime.
Imports System.Collections
Imports System.Collections.Generic
Imports System.Data.Common
Imports System.Globalization
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    Public Class SqlCeConnection
        Inherits DbConnection
        Friend ReadOnly Inner As New SqliteConnection()
        Private _cs As String = ""

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        ''' <summary>Data Source, quoted or not, with |DataDirectory| (the AppDomain's DataDirectory or
        ''' else the program folder) and backslashes, names the file; Password and the rest are accepted.
        ''' The file must exist, as in SQL CE.</summary>
        Public Overrides Property ConnectionString As String
            Get
                Return _cs
            End Get
            Set(value As String)
                _cs = If(value, "")
                Dim b As New DbConnectionStringBuilder() With {.ConnectionString = _cs}
                If Not b.ContainsKey("Data Source") Then Return
                Dim dir As String = If(TryCast(AppDomain.CurrentDomain.GetData("DataDirectory"), String), AppDomain.CurrentDomain.BaseDirectory)
                Dim file As String = CStr(b("Data Source")).Replace("|DataDirectory|", dir & "\").Replace("\", "/")
                Inner.ConnectionString = "Data Source=" & IO.Path.GetFullPath(file) & ";FailIfMissing=True"
            End Set
        End Property

        Public Overrides ReadOnly Property Database As String = ""
        Public Overrides ReadOnly Property DataSource As String
            Get
                Return Inner.DataSource
            End Get
        End Property
        ''' <summary>
        ''' This is a fixed version string; SQL CE's connection reports the version of the engine it
        ''' opened.
        ''' </summary>
        Public Overrides ReadOnly Property ServerVersion As String = "3.5"
        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return Inner.State
            End Get
        End Property
        Public Overrides Sub ChangeDatabase(databaseName As String)
        End Sub
        Public Overrides Sub Open()
            Inner.Open()
        End Sub
        Public Overrides Sub Close()
            Inner.Close()
        End Sub
        Public Shadows Function BeginTransaction() As SqlCeTransaction
            Return New SqlCeTransaction(Me, Inner.BeginTransaction())
        End Function
        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            ' The requested isolation level is dropped and SQLite's default transaction is used;
            ' SQL CE begins the transaction at the level asked for.
            Return BeginTransaction()
        End Function
        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New SqlCeCommand("", Me)
        End Function
        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Inner.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class SqlCeTransaction
        Inherits DbTransaction
        Private ReadOnly _cn As SqlCeConnection
        Friend ReadOnly Inner As SqliteTransaction

        Friend Sub New(cn As SqlCeConnection, trn As SqliteTransaction)
            _cn = cn : Inner = trn
        End Sub
        Protected Overrides ReadOnly Property DbConnection As DbConnection
            Get
                Return _cn
            End Get
        End Property
        Public Overrides ReadOnly Property IsolationLevel As IsolationLevel
            Get
                Return Inner.IsolationLevel
            End Get
        End Property
        Public Overrides Sub Commit()
            Inner.Commit()
        End Sub
        Public Overrides Sub Rollback()
            Inner.Rollback()
        End Sub
    End Class

    Public Class SqlCeCommand
        Inherits DbCommand
        Private ReadOnly _params As New SqlCeParameterCollection()

        Public Sub New()
        End Sub
        Public Sub New(commandText As String, Optional connection As SqlCeConnection = Nothing)
            Me.CommandText = commandText : Me.Connection = connection
        End Sub

        Public Overrides Property CommandText As String = ""
        Public Overrides Property CommandTimeout As Integer = 30
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean
        ' SQL CE runs one statement and returns no rows from INSERT/UPDATE, so the adapter's updates
        ' read nothing back.
        Public Overrides Property UpdatedRowSource As UpdateRowSource = UpdateRowSource.None
        Protected Overrides Property DbConnection As DbConnection
        Protected Overrides Property DbTransaction As DbTransaction
        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return _params
            End Get
        End Property
        Public Overrides Sub Cancel()
        End Sub
        ''' <summary>
        ''' Prepare does nothing here; SQL CE prepares the command ahead of execution.
        ''' </summary>
        Public Overrides Sub Prepare()
        End Sub
        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New SqlCeParameter()
        End Function

        ''' <summary>The SQLite command, with Boolean values bound as 'True'/'False' and dates as
        ''' ISO text, the forms the bit and datetime columns hold.</summary>
        Private Function ToSqlite() As SqliteCommand
            Dim c As SqliteCommand = CType(Connection, SqlCeConnection).Inner.CreateCommand()
            ' CommandType is never consulted: the text always goes to SQLite as SQL, so
            ' CommandType.TableDirect, which SQL CE supports, would not open a table here.
            c.CommandText = CommandText
            c.CommandTimeout = CommandTimeout
            If Transaction IsNot Nothing Then c.Transaction = CType(Transaction, SqlCeTransaction).Inner
            For Each p As SqlCeParameter In _params
                Dim v As Object = If(p.Value, DBNull.Value)
                If TypeOf v Is Boolean Then v = If(CBool(v), "True", "False")
                If TypeOf v Is Date Then v = CDate(v).ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture)
                ' Only the name and value are bound; DbType, SqlDbType, Size, Precision and Scale
                ' never reach SQLite, so the value's own type decides how it is bound rather than
                ' the declared parameter type SQL CE would use.
                c.Parameters.Add(New SqliteParameter(p.ParameterName, v))
            Next
            Return c
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Using c As SqliteCommand = ToSqlite()
                Return c.ExecuteNonQuery()
            End Using
        End Function
        Public Overrides Function ExecuteScalar() As Object
            Using r As DbDataReader = ExecuteReader()
                Return If(r.Read(), r.GetValue(0), Nothing)
            End Using
        End Function
        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            Return New SqlCeDataReader(ToSqlite().ExecuteReader(behavior))
        End Function
    End Class

    Public Class SqlCeParameter
        Inherits DbParameter

        Public Sub New()
        End Sub
        Public Sub New(parameterName As String, dbType As SqlDbType, size As Integer, direction As ParameterDirection, isNullable As Boolean,
                       precision As Byte, scale As Byte, sourceColumn As String, sourceVersion As DataRowVersion, value As Object)
            Me.ParameterName = parameterName : Me.SqlDbType = dbType : Me.Size = size : Me.Direction = direction
            Me.IsNullable = isNullable : Me.Precision = precision : Me.Scale = scale
            Me.SourceColumn = sourceColumn : Me.SourceVersion = sourceVersion : Me.Value = value
        End Sub

        ''' <summary>
        ''' SqlDbType and DbType are kept apart here; SQL CE's parameter links them, so setting one
        ''' changes the other.
        ''' </summary>
        Public Property SqlDbType As SqlDbType = SqlDbType.NVarChar
        Public Overrides Property DbType As DbType = DbType.String
        Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
        Public Overrides Property IsNullable As Boolean
        Public Overrides Property ParameterName As String = ""
        Public Overrides Property Size As Integer
        Public Overrides Property SourceColumn As String = ""
        Public Overrides Property SourceColumnNullMapping As Boolean
        Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current
        Public Overrides Property Value As Object
        ''' <summary>
        ''' This does nothing here; SQL CE resets DbType so that it is inferred from Value again.
        ''' </summary>
        Public Overrides Sub ResetDbType()
        End Sub
    End Class

    Public Class SqlCeParameterCollection
        Inherits DbParameterCollection
        Private ReadOnly _l As New List(Of SqlCeParameter)

        Public Overrides ReadOnly Property Count As Integer
            Get
                Return _l.Count
            End Get
        End Property
        Public Overrides ReadOnly Property SyncRoot As Object
            Get
                Return _l
            End Get
        End Property
        Public Overrides Function Add(value As Object) As Integer
            _l.Add(CType(value, SqlCeParameter))
            Return _l.Count - 1
        End Function
        Public Overrides Sub AddRange(values As Array)
            For Each v As Object In values
                Add(v)
            Next
        End Sub
        Public Overrides Sub Clear()
            _l.Clear()
        End Sub
        Public Overrides Function Contains(value As Object) As Boolean
            Return _l.Contains(TryCast(value, SqlCeParameter))
        End Function
        Public Overrides Function Contains(value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function
        Public Overrides Sub CopyTo(array As Array, index As Integer)
            CType(_l, ICollection).CopyTo(array, index)
        End Sub
        Public Overrides Function GetEnumerator() As IEnumerator
            Return _l.GetEnumerator()
        End Function
        Public Overrides Function IndexOf(value As Object) As Integer
            Return _l.IndexOf(TryCast(value, SqlCeParameter))
        End Function
        Public Overrides Function IndexOf(parameterName As String) As Integer
            Return _l.FindIndex(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
        End Function
        Public Overrides Sub Insert(index As Integer, value As Object)
            _l.Insert(index, CType(value, SqlCeParameter))
        End Sub
        Public Overrides Sub Remove(value As Object)
            _l.Remove(CType(value, SqlCeParameter))
        End Sub
        Public Overrides Sub RemoveAt(index As Integer)
            _l.RemoveAt(index)
        End Sub
        Public Overrides Sub RemoveAt(parameterName As String)
            _l.RemoveAt(IndexOf(parameterName))
        End Sub
        Protected Overrides Function GetParameter(index As Integer) As DbParameter
            Return _l(index)
        End Function
        Protected Overrides Function GetParameter(parameterName As String) As DbParameter
            Return _l(IndexOf(parameterName))
        End Function
        Protected Overrides Sub SetParameter(index As Integer, value As DbParameter)
            _l(index) = CType(value, SqlCeParameter)
        End Sub
        Protected Overrides Sub SetParameter(parameterName As String, value As DbParameter)
            SetParameter(IndexOf(parameterName), value)
        End Sub
    End Class

    ''' <summary>SQLite's reader, giving bit and datetime columns as Boolean and DateTime from the
    ''' text stored in them ('True', '12/15/2026 18:57:49' in the current culture, or ISO).</summary>
    Public Class SqlCeDataReader
        Inherits DbDataReader
        Private ReadOnly r As SqliteDataReader

        Friend Sub New(reader As SqliteDataReader)
            r = reader
        End Sub

        Public Overrides Function GetValue(i As Integer) As Object
            If r.IsDBNull(i) Then Return DBNull.Value
            Dim t As String = r.GetDataTypeName(i).ToLowerInvariant()
            If t <> "bit" AndAlso t <> "datetime" Then Return r.GetValue(i)
            Dim s As String
            Try
                s = r.GetString(i)
            Catch ex As InvalidCastException
                Return r.GetValue(i)                ' stored as a number: SQLite's own conversion
            End Try
            If t = "bit" Then Return s.Equals("True", StringComparison.OrdinalIgnoreCase) OrElse s = "1"
            Dim d As Date
            If Date.TryParse(s, d) Then Return d
            Return Date.Parse(s, CultureInfo.InvariantCulture)
        End Function
        Public Overrides Function GetValues(values() As Object) As Integer
            Dim n As Integer = Math.Min(values.Length, r.FieldCount)
            For i As Integer = 0 To n - 1
                values(i) = GetValue(i)
            Next
            Return n
        End Function
        Public Overrides Function GetBoolean(i As Integer) As Boolean
            Return CBool(GetValue(i))
        End Function
        Public Overrides Function GetDateTime(i As Integer) As Date
            Return CDate(GetValue(i))
        End Function
        Default Public Overrides ReadOnly Property Item(i As Integer) As Object
            Get
                Return GetValue(i)
            End Get
        End Property
        Default Public Overrides ReadOnly Property Item(name As String) As Object
            Get
                Return GetValue(r.GetOrdinal(name))
            End Get
        End Property
        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return r.Depth
            End Get
        End Property
        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return r.FieldCount
            End Get
        End Property
        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return r.HasRows
            End Get
        End Property
        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return r.IsClosed
            End Get
        End Property
        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return r.RecordsAffected
            End Get
        End Property
        Public Overrides Function GetByte(i As Integer) As Byte
            Return r.GetByte(i)
        End Function
        Public Overrides Function GetBytes(i As Integer, fieldOffset As Long, buffer() As Byte, bufferoffset As Integer, length As Integer) As Long
            Return r.GetBytes(i, fieldOffset, buffer, bufferoffset, length)
        End Function
        Public Overrides Function GetChar(i As Integer) As Char
            Return r.GetChar(i)
        End Function
        Public Overrides Function GetChars(i As Integer, fieldoffset As Long, buffer() As Char, bufferoffset As Integer, length As Integer) As Long
            Return r.GetChars(i, fieldoffset, buffer, bufferoffset, length)
        End Function
        Public Overrides Function GetDataTypeName(i As Integer) As String
            Return r.GetDataTypeName(i)
        End Function
        Public Overrides Function GetDecimal(i As Integer) As Decimal
            Return r.GetDecimal(i)
        End Function
        Public Overrides Function GetDouble(i As Integer) As Double
            Return r.GetDouble(i)
        End Function
        Public Overrides Function GetEnumerator() As IEnumerator
            Return New DbEnumerator(Me)
        End Function
        Public Overrides Function GetFieldType(i As Integer) As Type
            Return r.GetFieldType(i)
        End Function
        Public Overrides Function GetFloat(i As Integer) As Single
            Return r.GetFloat(i)
        End Function
        Public Overrides Function GetGuid(i As Integer) As Guid
            Return r.GetGuid(i)
        End Function
        Public Overrides Function GetInt16(i As Integer) As Short
            Return r.GetInt16(i)
        End Function
        Public Overrides Function GetInt32(i As Integer) As Integer
            Return r.GetInt32(i)
        End Function
        Public Overrides Function GetInt64(i As Integer) As Long
            Return r.GetInt64(i)
        End Function
        Public Overrides Function GetName(i As Integer) As String
            Return r.GetName(i)
        End Function
        Public Overrides Function GetOrdinal(name As String) As Integer
            Return r.GetOrdinal(name)
        End Function
        Public Overrides Function GetString(i As Integer) As String
            Return r.GetString(i)
        End Function
        Public Overrides Function GetSchemaTable() As DataTable
            Return r.GetSchemaTable()
        End Function
        Public Overrides Function IsDBNull(i As Integer) As Boolean
            Return r.IsDBNull(i)
        End Function
        Public Overrides Function NextResult() As Boolean
            Return r.NextResult()
        End Function
        Public Overrides Function Read() As Boolean
            Return r.Read()
        End Function
        Public Overrides Sub Close()
            r.Close()
        End Sub
    End Class

    Public Class SqlCeDataAdapter
        Inherits DbDataAdapter

        Public Sub New()
        End Sub
        Public Sub New(selectCommand As SqlCeCommand)
            Me.SelectCommand = selectCommand
        End Sub
    End Class

End Namespace
