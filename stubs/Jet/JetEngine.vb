' Stand-in for the Jet engine (Access .mdb through OleDb): a .mdb file is an SQLite database (Mono.Data.Sqlite).
' JRO.JetEngine (CompactDatabase, RefreshCache) and ADODB.Connection, as MDBOptimize and OLEDBRefreshCache use them.
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports Mono.Data.Sqlite

Namespace Global.ADODB

    <ProgId("ADODB.Connection")>
    Friend Class Connection
        Friend Path As String

        Public Property ConnectionString As String = ""

        Public Sub Open(Optional ByVal connectionString As String = "", Optional ByVal userID As String = "", Optional ByVal password As String = "", Optional ByVal options As Integer = -1)
            If connectionString <> "" Then Me.ConnectionString = connectionString
            Using cn As New OleDbConnection(Me.ConnectionString)
                cn.Open()
                Path = JetSql.LocalPath(cn.DataSource)
            End Using
        End Sub

        Public Sub Close()
            Path = Nothing
        End Sub
    End Class

End Namespace

Namespace Global.JRO

    <ProgId("JRO.JetEngine")>
    Friend Class JetEngine

        ''' <summary>Writes a compacted copy of the source database to the destination file (which must not exist).</summary>
        Public Sub CompactDatabase(ByVal sourceConnection As String, ByVal destConnection As String)
            Dim dest As New OleDbConnection(destConnection)
            Dim target = JetSql.LocalPath(dest.DataSource)
            If IO.File.Exists(target) Then Throw New OleDbException("Database '" & dest.DataSource & "' already exists.")
            Using src As New OleDbConnection(sourceConnection)
                src.Open()
                Using cmd As New SqliteCommand("VACUUM INTO @f", src.Inner)
                    cmd.Parameters.Add(New SqliteParameter("@f", target))
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End Sub

        ''' <summary>Writes what other connections committed into the .mdb file itself.</summary>
        Public Sub RefreshCache(ByVal connection As Object)
            Dim path As String = CType(connection, ADODB.Connection).Path
            If path Is Nothing Then Throw New OleDbException("The connection is closed.")
            Using cn As New SqliteConnection("Data Source=" & path & ";Version=3;Journal Mode=WAL")
                cn.Open()
                JetDdl.Exec(cn, "PRAGMA wal_checkpoint(PASSIVE)")
            End Using
        End Sub

    End Class

End Namespace
