' Stand-in for System.Data.OleDb.OleDbConnection with the Jet (or ACE) provider: the .mdb path of "Data Source"
' opens a SQLite file at that same path through Mono.Data.Sqlite. The provider and any password are accepted and
' ignored; a missing file fails to open, as with Jet.
Imports System.Data
Imports System.Data.Common
Imports Mono.Data.Sqlite

Public Class OleDbConnection
    Inherits DbConnection

    Private _connectionString As String = ""
    Private _path As String = ""
    Friend Inner As SqliteConnection

    Shared Sub New()
        SqliteFunction.RegisterFunction(GetType(JetVal))
        SqliteFunction.RegisterFunction(GetType(JetIsNull))
        SqliteFunction.RegisterFunction(GetType(JetUCase))
        SqliteFunction.RegisterFunction(GetType(JetRight))
    End Sub

    Public Sub New()
    End Sub

    Public Sub New(ByVal connectionString As String)
        Me.ConnectionString = connectionString
    End Sub

    Public Overrides Property ConnectionString As String
        Get
            Return _connectionString
        End Get
        Set(ByVal value As String)
            Dim b As New DbConnectionStringBuilder()
            b.ConnectionString = If(value, "")
            _path = If(b.ContainsKey("Data Source"), CStr(b("Data Source")), "")
            _connectionString = If(value, "")
        End Set
    End Property

    ''' <summary>A Windows-style path as the code writes it (backslashes, any letter case) made into this machine's path.</summary>
    Friend Shared Function ResolvePath(ByVal path As String) As String
        If String.IsNullOrEmpty(path) Then Return path
        path = path.Replace("\"c, "/"c)
        If IO.File.Exists(path) OrElse IO.Directory.Exists(path) Then Return path
        Dim parts() As String = path.Split("/"c)
        Dim current As String = If(path.StartsWith("/"), "/", ".")
        For i As Integer = 0 To parts.Length - 1
            If parts(i) = "" Then Continue For
            Dim nextPath As String = IO.Path.Combine(current, parts(i))
            If Not IO.File.Exists(nextPath) AndAlso Not IO.Directory.Exists(nextPath) AndAlso IO.Directory.Exists(current) Then
                For Each entry As String In IO.Directory.GetFileSystemEntries(current)
                    If String.Equals(IO.Path.GetFileName(entry), parts(i), StringComparison.OrdinalIgnoreCase) Then nextPath = entry : Exit For
                Next
            End If
            current = nextPath
        Next
        Return If(path.StartsWith("/"), current, current.Substring(2))
    End Function

    Public Overrides Sub Open()
        If State = ConnectionState.Open Then Throw New InvalidOperationException("The connection is already open.")
        Dim file As String = ResolvePath(_path)
        If String.IsNullOrEmpty(file) OrElse Not IO.File.Exists(file) Then
            ' A missing file throws IO.FileNotFoundException here. The real Jet provider reports
            ' this with an OleDbException carrying the same message, so a Catch for OleDbException
            ' does not see this one.
            Throw New IO.FileNotFoundException("Could not find file '" & _path & "'.", _path)
        End If
        Inner = New SqliteConnection("Data Source=" & file)
        Inner.Open()
    End Sub

    Public Overrides Sub Close()
        If Inner IsNot Nothing Then Inner.Close() : Inner = Nothing
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then Close()
        MyBase.Dispose(disposing)
    End Sub

    Public Overrides ReadOnly Property State As ConnectionState
        Get
            Return If(Inner IsNot Nothing AndAlso Inner.State = ConnectionState.Open, ConnectionState.Open, ConnectionState.Closed)
        End Get
    End Property

    Public Overrides ReadOnly Property DataSource As String
        Get
            Return _path
        End Get
    End Property

    Public Overrides ReadOnly Property Database As String
        Get
            Return ""
        End Get
    End Property

    Public Overrides ReadOnly Property ServerVersion As String
        Get
            ' This is a fixed string, whatever the file or the connection state. The real property
            ' reports the version the provider gives for the open connection.
            Return "04.00.0000"
        End Get
    End Property

    Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
        Throw New NotSupportedException()
    End Sub

    Public Shadows Function BeginTransaction() As OleDbTransaction
        Return BeginTransaction(IsolationLevel.ReadCommitted)
    End Function

    Public Shadows Function BeginTransaction(ByVal isolationLevel As IsolationLevel) As OleDbTransaction
        Return CType(BeginDbTransaction(isolationLevel), OleDbTransaction)
    End Function

    Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
        If State <> ConnectionState.Open Then Throw New InvalidOperationException("The connection is closed.")
        Dim level As IsolationLevel = If(isolationLevel = IsolationLevel.ReadCommitted, IsolationLevel.ReadCommitted, IsolationLevel.Serializable)
        Return New OleDbTransaction(Me, Inner.BeginTransaction(level))
    End Function

    Public Shadows Function CreateCommand() As OleDbCommand
        Return New OleDbCommand("", Me)
    End Function

    Protected Overrides Function CreateDbCommand() As DbCommand
        Return CreateCommand()
    End Function

    ''' <summary>GetSchema("Tables"): TABLE_NAME and TABLE_TYPE (TABLE, VIEW or SYSTEM TABLE) as Jet gives them.</summary>
    Public Overrides Function GetSchema(ByVal collectionName As String) As DataTable
        ' Only the "Tables" collection is served here. The real GetSchema also answers
        ' "MetaDataCollections", "Columns", "Indexes" and the other collections the provider
        ' lists.
        If Not String.Equals(collectionName, "Tables", StringComparison.OrdinalIgnoreCase) Then
            Throw New ArgumentException("The requested collection (" & collectionName & ") is not defined.")
        End If
        Return GetOleDbSchemaTable(OleDbSchemaGuid.Tables, Nothing)
    End Function

    ''' <summary>OleDbSchemaGuid.Tables; the restrictions are {catalog, schema, table name, table type}.</summary>
    Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions As Object()) As DataTable
        If State <> ConnectionState.Open Then Throw New InvalidOperationException("The connection is closed.")
        ' Only OleDbSchemaGuid.Tables is served here. The real method also returns rowsets such as
        ' Columns, Indexes and Primary_Keys.
        If schema <> OleDbSchemaGuid.Tables Then Throw New ArgumentException("The schema is not supported.")
        Dim t As New DataTable("Tables")
        ' Only four columns are built here. The real Tables rowset also has TABLE_GUID,
        ' DESCRIPTION, TABLE_PROPID, DATE_CREATED and DATE_MODIFIED.
        For Each c As String In {"TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "TABLE_TYPE"}
            t.Columns.Add(c, GetType(String))
        Next
        Using c As New SqliteCommand("SELECT name, type FROM sqlite_master WHERE type IN ('table','view') ORDER BY name", Inner)
            Using r As SqliteDataReader = c.ExecuteReader()
                While r.Read()
                    Dim name As String = r.GetString(0)
                    Dim type As String = If(r.GetString(1) = "view", "VIEW", If(name.StartsWith("sqlite_"), "SYSTEM TABLE", "TABLE"))
                    If restrictions IsNot Nothing Then
                        If restrictions.Length > 2 AndAlso restrictions(2) IsNot Nothing AndAlso Not String.Equals(CStr(restrictions(2)), name, StringComparison.OrdinalIgnoreCase) Then Continue While
                        If restrictions.Length > 3 AndAlso restrictions(3) IsNot Nothing AndAlso Not String.Equals(CStr(restrictions(3)), type, StringComparison.OrdinalIgnoreCase) Then Continue While
                    End If
                    t.Rows.Add(Nothing, Nothing, name, type)
                End While
            End Using
        End Using
        Return t
    End Function

End Class
