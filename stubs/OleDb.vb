' Stand-in for the Jet OLE DB provider behind System.Data.OleDb, which Mono does not implement.
' It keeps the databases in SQLite files through Mono.Data.Sqlite, with the members that DBClass
' and basMente call. Nested transactions are SQLite savepoints.
Imports System.IO
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Friend Sqlite As SqliteConnection
        Private mSavepoints As Integer

        Public Sub New(ByVal strConnect As String)
            Dim csb As New Common.DbConnectionStringBuilder()
            csb.ConnectionString = strConnect
            DataSource = PelveRia.WinPath.ToLocal(CStr(csb("Data Source")))
        End Sub

        ''' <summary>The database file, with this machine's separators.</summary>
        Friend ReadOnly DataSource As String

        ''' <summary>Jet refuses a file that does not exist or is not a database; SQLite would make one.</summary>
        Public Sub Open()
            If Not File.Exists(DataSource) Then
                Throw New FileNotFoundException("Could not find file '" & DataSource & "'.")
            End If
            Sqlite = New SqliteConnection("Data Source=" & DataSource)
            Sqlite.Open()
            Try
                Run("SELECT COUNT(*) FROM sqlite_master")
            Catch
                Close()
                Throw
            End Try
        End Sub

        Public Sub Close()
            If Not Sqlite Is Nothing Then Sqlite.Dispose()
            Sqlite = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

        Public Function BeginTransaction() As OleDbTransaction
            Return New OleDbTransaction(Me, Nothing)
        End Function

        Friend Function NextSavepoint() As String
            mSavepoints += 1
            Return "sp" & mSavepoints
        End Function

        Friend Sub Run(ByVal strSQL As String)
            Using cmd As New SqliteCommand(strSQL, Sqlite)
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        ''' <summary>Tables: the user tables (TABLE_NAME). Columns: the columns of restriction 2 (COLUMN_NAME).</summary>
        Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions As Object()) As DataTable
            Dim cmd As OleDbCommand
            If schema = OleDbSchemaGuid.Tables Then
                ' This stub gives only a TABLE_NAME column and applies none of the restrictions.
                ' The real provider returns the full schema rowset (catalog, schema, type and
                ' more), filtered by the restrictions passed.
                cmd = New OleDbCommand("SELECT name AS TABLE_NAME FROM sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite%' ORDER BY name", Me)
            Else
                cmd = New OleDbCommand("SELECT name AS COLUMN_NAME FROM pragma_table_info(@table) ORDER BY cid", Me)
                cmd.Sqlite.Parameters.AddWithValue("@table", restrictions(2))
            End If
            Dim dt As New DataTable
            Call New OleDbDataAdapter(cmd).Fill(dt)
            Return dt
        End Function
    End Class

    Public Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
        Public Shared ReadOnly Columns As New Guid("c8b52214-5cf3-11ce-ade5-00aa0044773d")
    End Class

    ''' <summary>The outermost transaction is BEGIN ... COMMIT; one begun inside it is a savepoint.</summary>
    Public Class OleDbTransaction
        Private mConnection As OleDbConnection
        Private ReadOnly mSavepoint As String

        Friend Sub New(ByVal cn As OleDbConnection, ByVal strSavepoint As String)
            mSavepoint = strSavepoint
            cn.Run(If(strSavepoint Is Nothing, "BEGIN", "SAVEPOINT " & strSavepoint))
            mConnection = cn
        End Sub

        ''' <summary>Nothing once the transaction is committed or rolled back.</summary>
        Public ReadOnly Property Connection() As OleDbConnection
            Get
                Return mConnection
            End Get
        End Property

        Public Function Begin() As OleDbTransaction
            Return New OleDbTransaction(mConnection, mConnection.NextSavepoint())
        End Function

        Public Sub Commit()
            mConnection.Run(If(mSavepoint Is Nothing, "COMMIT", "RELEASE " & mSavepoint))
            mConnection = Nothing
        End Sub

        Public Sub Rollback()
            If mSavepoint Is Nothing Then
                mConnection.Run("ROLLBACK")
            Else
                mConnection.Run("ROLLBACK TO " & mSavepoint)
                mConnection.Run("RELEASE " & mSavepoint)
            End If
            mConnection = Nothing
        End Sub
    End Class

    Public Class OleDbCommand
        Friend ReadOnly Sqlite As SqliteCommand

        Public Sub New(ByVal strSQL As String, ByVal cn As OleDbConnection, Optional ByVal tr As OleDbTransaction = Nothing)
            ' In this stub the transaction argument is ignored. The SQLite command runs on the
            ' connection, so it joins whatever BEGIN or savepoint is open there. System.Data.OleDb
            ' instead keeps tr and throws when a command lacks the pending transaction of its
            ' connection.
            Sqlite = New SqliteCommand(strSQL, cn.Sqlite)
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Return Sqlite.ExecuteNonQuery()
        End Function

        Public Function ExecuteScalar() As Object
            Return Sqlite.ExecuteScalar()
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(Sqlite.ExecuteReader())
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly mReader As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            mReader = reader
        End Sub

        Public Function Read() As Boolean
            Return mReader.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return mReader(name)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return mReader(ordinal)
            End Get
        End Property

        Public Sub Close()
            mReader.Close()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Private ReadOnly mCommand As OleDbCommand

        Public Sub New(ByVal cmd As OleDbCommand)
            mCommand = cmd
        End Sub

        Public Function Fill(ByVal dt As DataTable) As Integer
            Using da As New SqliteDataAdapter(mCommand.Sqlite)
                Return da.Fill(dt)
            End Using
        End Function
    End Class

End Namespace
