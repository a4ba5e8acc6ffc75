' Stand-in for the Jet Replication Objects COM class JRO.JetEngine (ProgId "JRO.JetEngine"). CompactDatabase writes
' a compacted copy of the source database to the destination through the Jet stand-in (SQLite VACUUM INTO); as with
' Jet, the destination must not exist yet. The engine type and passwords in the strings are ignored.
Imports System.Runtime.InteropServices

<ProgId("JRO.JetEngine")>
Public Class JetEngine
    Public Sub CompactDatabase(ByVal SourceConnection As String, ByVal Destconnection As String)
        Dim dest As New Data.Common.DbConnectionStringBuilder()
        dest.ConnectionString = Destconnection
        Dim path As String = OleDbConnection.ResolvePath(CStr(dest("Data Source")))
        If IO.File.Exists(path) Then Throw New IO.IOException("Database already exists.")
        Using con As New OleDbConnection(SourceConnection)
            con.Open()
            Dim cmd As New OleDbCommand("VACUUM INTO ?", con)
            cmd.Parameters.AddWithValue("dest", path)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
End Class
