' TcDbClassLite: the timer programs' access to their SQL Server Compact database (Data\DB_Timer.sdf):
' queries into DataSets, single statements, and one explicit transaction for grouped deletes.
Imports System.Data.SqlServerCe

Public Class TcDbClassLite

    ''' <summary>The kinds of database file callers name; every one is the SQL Server Compact file of
    ''' the connection string.</summary>
    Public Enum FILETYPE
        SDF
        SQLCE
        DB
        MAIN
        DBCESDF
    End Enum

    ''' <summary>How a select is run: each one reads the data the same way.</summary>
    Public Enum TRN_TYPE
        NONE
        No_Trn
        Sel_Only
    End Enum

    Private ReadOnly _connectionString As String
    Private _trnConnection As SqlCeConnection
    Private _trn As SqlCeTransaction

    ''' <summary>option is not used (every caller passes "").</summary>
    Public Sub New(ByVal connectionString As String, ByVal [option] As String, ByVal fileType As FILETYPE)
        _connectionString = connectionString
    End Sub

    ''' <summary>The rows of sql in Tables(0), or Nothing when the query fails. Inside a transaction
    ''' begun by DoBeginTransactionAuto the query sees its uncommitted changes.</summary>
    Public Function SelectData(ByVal sql As String, ByVal fileType As FILETYPE, ByVal trnType As TRN_TYPE) As DataSet
        Dim cn As SqlCeConnection = _trnConnection
        Try
            If _trn Is Nothing Then cn = New SqlCeConnection(_connectionString)
            Dim ds As New DataSet
            Using da As New SqlCeDataAdapter(New SqlCeCommand(sql, cn) With {.Transaction = _trn})
                da.Fill(ds)
            End Using
            Return ds
        Catch ex As Exception
            Return Nothing
        Finally
            If _trn Is Nothing AndAlso cn IsNot Nothing Then cn.Dispose()
        End Try
    End Function

    ''' <summary>Runs one statement on its own connection and returns the rows it changed; a failure
    ''' is thrown to the caller.</summary>
    Public Function UpdateData(ByVal sql As String, ByVal fileType As FILETYPE) As Integer
        Using cn As New SqlCeConnection(_connectionString), cmd As New SqlCeCommand(sql, cn)
            cn.Open()
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>Begins the transaction that the following UpdateDataAuto calls share (the table name
    ''' is not needed: SQLite locks the file). If it cannot begin, the statements run alone.</summary>
    Public Sub DoBeginTransactionAuto(ByVal tableName As String, ByVal fileType As FILETYPE)
        DoEndTransactionAuto(False, fileType)
        Try
            _trnConnection = New SqlCeConnection(_connectionString)
            _trnConnection.Open()
            _trn = _trnConnection.BeginTransaction()
        Catch ex As Exception
            If _trnConnection IsNot Nothing Then _trnConnection.Dispose()
            _trnConnection = Nothing
        End Try
    End Sub

    ''' <summary>Runs one statement in the current transaction (or alone when none is open) and
    ''' returns the rows it changed, or -1 when it fails.</summary>
    Public Function UpdateDataAuto(ByVal sql As String, ByVal fileType As FILETYPE) As Integer
        Try
            If _trn Is Nothing Then Return UpdateData(sql, fileType)
            Using cmd As New SqlCeCommand(sql, _trnConnection) With {.Transaction = _trn}
                Return cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>Commits (True) or rolls back (False) the current transaction and closes its
    ''' connection; nothing happens when none is open.</summary>
    Public Sub DoEndTransactionAuto(ByVal commit As Boolean, ByVal fileType As FILETYPE)
        If _trn Is Nothing Then Return
        Try
            If commit Then _trn.Commit() Else _trn.Rollback()
        Finally
            _trnConnection.Dispose()
            _trn = Nothing : _trnConnection = Nothing
        End Try
    End Sub

End Class
