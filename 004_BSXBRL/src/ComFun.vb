''' <summary>
''' Builds the commands the company master saves: the procedure to run, its type and its input parameters.
''' </summary>
Public Class ComFun
    Public Sub Add_InputParameter(ByVal cmd As OleDbCommand, ByVal procedureName As String)
        cmd.CommandText = procedureName
    End Sub

    Public Function Add_InputParameter(ByVal parameters As OleDbParameterCollection, ByVal name As String, ByVal value As Object) As OleDbParameter
        Return parameters.AddWithValue(name, value)
    End Function

    Public Sub SetCommandType(ByVal cmd As OleDbCommand, ByVal type As CommandType)
        cmd.CommandType = type
    End Sub

    Public Function GetCommandString(ByVal cmd As OleDbCommand) As String
        Return cmd.CommandText
    End Function

    ''' <summary>Frm_CompanyMas.8.vb: the command's text joins the list of statements the cache depends on.</summary>
    Public Sub SetCacheDependency(ByVal cmd As OleDbCommand, ByVal dependencies As List(Of String))
        dependencies.Add(cmd.CommandText)
    End Sub

    ''' <summary>Frm_CompanyMas.8.vb: a new command for a save on the named company database.</summary>
    Public Function CreateDatabaseCommand(ByVal dbName As String) As OleDbCommand
        Return New OleDbCommand()
    End Function
End Class
