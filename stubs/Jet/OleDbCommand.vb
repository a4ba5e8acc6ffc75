' Stand-in for System.Data.OleDb.OleDbCommand: the Jet SQL is translated (JetSql) and run by SQLite on the
' stand-in connection. A command whose text is one name (a table, or a saved query run as StoredProcedure)
' reads that table.
Imports System.Data
Imports System.Data.Common
Imports Mono.Data.Sqlite

''' <summary>
''' Cancel and Prepare below have empty bodies, so neither does anything here, even on a closed
''' connection. The real OleDbCommand asks the provider to cancel a running command, and its Prepare
''' needs an open connection to prepare the command on the data source.
''' </summary>
Public Class OleDbCommand
    Inherits DbCommand

    Private _connection As OleDbConnection
    Private _transaction As OleDbTransaction
    Private ReadOnly _parameters As New OleDbParameterCollection()

    Public Sub New()
    End Sub

    Public Sub New(ByVal cmdText As String)
        CommandText = cmdText
    End Sub

    Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
        CommandText = cmdText
        _connection = connection
    End Sub

    Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
        Me.New(cmdText, connection)
        _transaction = transaction
    End Sub

    Public Overrides Property CommandText As String = ""
    Public Overrides Property CommandTimeout As Integer = 30
    Public Overrides Property CommandType As CommandType = CommandType.Text
    Public Overrides Property DesignTimeVisible As Boolean
    Public Overrides Property UpdatedRowSource As UpdateRowSource

    Public Shadows Property Connection As OleDbConnection
        Get
            Return _connection
        End Get
        Set(ByVal value As OleDbConnection)
            _connection = value
        End Set
    End Property

    Protected Overrides Property DbConnection As DbConnection
        Get
            Return _connection
        End Get
        Set(ByVal value As DbConnection)
            _connection = CType(value, OleDbConnection)
        End Set
    End Property

    Public Shadows ReadOnly Property Parameters As OleDbParameterCollection
        Get
            Return _parameters
        End Get
    End Property

    Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
        Get
            Return _parameters
        End Get
    End Property

    Public Shadows Property Transaction As OleDbTransaction
        Get
            Return _transaction
        End Get
        Set(ByVal value As OleDbTransaction)
            _transaction = value
        End Set
    End Property

    Protected Overrides Property DbTransaction As DbTransaction
        Get
            Return _transaction
        End Get
        Set(ByVal value As DbTransaction)
            _transaction = CType(value, OleDbTransaction)
        End Set
    End Property

    Private Function OpenInner() As SqliteConnection
        If _connection Is Nothing Then Throw New InvalidOperationException("ExecuteNonQuery: Connection property has not been initialized.")
        If _connection.State <> ConnectionState.Open Then Throw New InvalidOperationException("ExecuteNonQuery requires an open and available Connection. The connection's current state is closed.")
        Return _connection.Inner
    End Function

    Private ReadOnly Property InnerTransaction As SqliteTransaction
        Get
            Return If(_transaction Is Nothing, Nothing, _transaction.Inner)
        End Get
    End Property

    Private Function Text() As String
        If System.Text.RegularExpressions.Regex.IsMatch(CommandText, "^\s*(\[[^\]]*\]|[A-Za-z_][A-Za-z0-9_]*)\s*$") Then Return "SELECT * FROM " & CommandText.Trim()
        Return CommandText
    End Function

    Public Overrides Function ExecuteNonQuery() As Integer
        Return JetSql.RunNonQuery(OpenInner(), InnerTransaction, Text(), _parameters.Values(), CommandTimeout)
    End Function

    Public Overrides Function ExecuteScalar() As Object
        Using c As SqliteCommand = JetSql.MakeCommand(OpenInner(), InnerTransaction, JetSql.Translate(Text()), _parameters.Values(), CommandTimeout)
            Return c.ExecuteScalar()
        End Using
    End Function

    Public Shadows Function ExecuteReader() As OleDbDataReader
        Return ExecuteReader(CommandBehavior.Default)
    End Function

    Public Shadows Function ExecuteReader(ByVal behavior As CommandBehavior) As OleDbDataReader
        Dim c As SqliteCommand = JetSql.MakeCommand(OpenInner(), InnerTransaction, JetSql.Translate(Text()), _parameters.Values(), CommandTimeout)
        Return New OleDbDataReader(c.ExecuteReader(behavior))
    End Function

    Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
        Return ExecuteReader(behavior)
    End Function

    Public Overrides Sub Cancel()
    End Sub

    Public Overrides Sub Prepare()
    End Sub

    Protected Overrides Function CreateDbParameter() As DbParameter
        Return New OleDbParameter()
    End Function
End Class
