' Stand-in for System.Data.OleDb.OleDbTransaction: a SQLite transaction on the stand-in connection.
Imports System.Data
Imports System.Data.Common
Imports Mono.Data.Sqlite

Public Class OleDbTransaction
    Inherits DbTransaction

    Private ReadOnly _connection As OleDbConnection
    Friend Inner As SqliteTransaction

    Friend Sub New(ByVal connection As OleDbConnection, ByVal inner As SqliteTransaction)
        _connection = connection
        Me.Inner = inner
    End Sub

    ''' <summary>
    ''' Stays set after Commit or Rollback here, unlike OleDbTransaction, which then returns
    ''' Nothing.
    ''' </summary>
    Public Shadows ReadOnly Property Connection As OleDbConnection
        Get
            Return _connection
        End Get
    End Property

    Protected Overrides ReadOnly Property DbConnection As DbConnection
        Get
            Return _connection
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
