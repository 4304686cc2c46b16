' Stand-in for the COM library JRO (Jet and Replication Objects): JetEngine.CompactDatabase copies a
' database of the OleDb stand-in, compacted, into a new file with SQLite's VACUUM INTO.
Imports System.IO
Imports System.Data.OleDb
Imports Mono.Data.Sqlite

Namespace Global.JRO
    Public Class JetEngine
        ''' <summary>The source must be a database; the destination must not exist, as with Jet.</summary>
        Public Sub CompactDatabase(ByVal SourceConnection As String, ByVal Destconnection As String)
            Dim strDest As String = New OleDbConnection(Destconnection).DataSource
            If File.Exists(strDest) Then
                Throw New IOException("Database '" & strDest & "' already exists.")
            End If
            Using cn As New OleDbConnection(SourceConnection)
                cn.Open()
                Using cmd As New SqliteCommand("VACUUM INTO @dest", cn.Sqlite)
                    cmd.Parameters.AddWithValue("@dest", strDest)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End Sub
    End Class
End Namespace
