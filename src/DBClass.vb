Option Strict Off
Option Explicit On
Imports System.Data.OleDb

''' <summary>
''' One connection to a Jet database through OleDb: the system database (gclsDB) or a distributed
''' code file (gdbCode). Commands run inside the innermost transaction still pending, as OleDb asks.
''' </summary>
Public Class DBClass
    Private mConn As OleDbConnection
    Private mTrans As New Stack(Of OleDbTransaction)

    ''' <summary>Connects to the file; IsEnabled tells whether that worked.</summary>
    Public Sub New(ByVal strPath As String)
        Try
            mConn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strPath)
            mConn.Open()
        Catch ex As Exception
            mConn = Nothing
        End Try
    End Sub

    Public Function IsEnabled() As Boolean
        Return Not mConn Is Nothing
    End Function

    ''' <summary>Closes the connection; a connection already closed, or never opened, is left alone.</summary>
    Public Function DisconnectDatabase() As Short
        If Not mConn Is Nothing Then mConn.Close()
        mConn = Nothing
        Return GC_SUCCESS
    End Function

    ''' <summary>Begins a transaction, nested inside the one still pending, if any.</summary>
    Public Function BeginTansaction() As OleDbTransaction
        Dim tr As OleDbTransaction = mPending()
        If tr Is Nothing Then
            tr = mConn.BeginTransaction()
        Else
            tr = tr.Begin()
        End If
        mTrans.Push(tr)
        Return tr
    End Function

    ''' <summary>The innermost transaction not yet committed or rolled back, or Nothing.</summary>
    Private Function mPending() As OleDbTransaction
        Do While mTrans.Count > 0 AndAlso mTrans.Peek().Connection Is Nothing
            mTrans.Pop()
        Loop
        If mTrans.Count = 0 Then Return Nothing
        Return mTrans.Peek()
    End Function

    ''' <summary>Runs strSQL in tr. Returns GC_SUCCESS, or GC_FAIL with the error in Err.</summary>
    Public Function ExecuteNonQuery(ByVal strSQL As String, ByVal tr As OleDbTransaction) As Short
        On Error GoTo L0
        Call New OleDbCommand(strSQL, mConn, tr).ExecuteNonQuery()
        Return GC_SUCCESS
L0:
        Return GC_FAIL
    End Function

    ''' <summary>The rows of strSQL, or Nothing when the query fails.</summary>
    Public Function GetDataTable(ByVal strSQL As String) As DataTable
        On Error GoTo L0
        Dim dt As New DataTable
        Call New OleDbDataAdapter(New OleDbCommand(strSQL, mConn, mPending())).Fill(dt)
        Return dt
L0:
        Return Nothing
    End Function

    Public Sub DataReader(ByVal strSQL As String, ByRef rs As OleDbDataReader)
        rs = New OleDbCommand(strSQL, mConn, mPending()).ExecuteReader()
    End Sub

    Public Function ExecuteScalar(ByVal strSQL As String) As Object
        Return New OleDbCommand(strSQL, mConn, mPending()).ExecuteScalar()
    End Function

    ''' <summary>The user tables, one row each with TABLE_NAME.</summary>
    Public Function GetDbSchemaTable() As DataTable
        Return mConn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
    End Function

    ''' <summary>The columns of strTable, one row each with COLUMN_NAME.</summary>
    Public Function GetColumns(ByVal strTable As String) As DataTable
        Return mConn.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, strTable, Nothing})
    End Function
End Class
