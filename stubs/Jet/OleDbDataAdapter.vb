' Stand-in for System.Data.OleDb.OleDbDataAdapter: Fill through the stand-in command (ADO.NET's own DbDataAdapter
' does the filling).
Imports System.Data
Imports System.Data.Common

''' <summary>
''' Only SelectCommand is typed here. The real adapter also types InsertCommand, UpdateCommand and
''' DeleteCommand.
''' </summary>
Public Class OleDbDataAdapter
    Inherits DbDataAdapter

    Public Sub New()
    End Sub

    Public Sub New(ByVal selectCommand As OleDbCommand)
        Me.SelectCommand = selectCommand
    End Sub

    Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
        Me.New(New OleDbCommand(selectCommandText, selectConnection))
    End Sub

    Public Sub New(ByVal selectCommandText As String, ByVal selectConnectionString As String)
        Me.New(New OleDbCommand(selectCommandText, New OleDbConnection(selectConnectionString)))
    End Sub

    Public Shadows Property SelectCommand As OleDbCommand
        Get
            Return CType(MyBase.SelectCommand, OleDbCommand)
        End Get
        Set(ByVal value As OleDbCommand)
            MyBase.SelectCommand = value
        End Set
    End Property
End Class
