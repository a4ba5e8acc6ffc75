''' <summary>
''' Tables, columns, data sets and commands the forms build through bare calls.
''' </summary>
Public Module TableBuilders
    Public Function CreateColumn(ByVal columns As DataColumnCollection, ByVal name As String, ByVal type As Type) As DataColumn
        Return columns.Add(name, type)
    End Function
    Public Function CreateDs() As DataSet
        Return New DataSet
    End Function
    ''' <summary>A new table; the callers add its columns.</summary>
    Public Function CreateDTWithDefaultColumns() As DataTable
        Return New DataTable
    End Function
    Public Function CreateTableSummary() As DataTable
        Return New DataTable
    End Function
    ''' <summary>Ends the table's set-up: what was added so far counts as unchanged.</summary>
    Public Sub CloseTable(ByVal dt As DataTable)
        dt.AcceptChanges()
    End Sub
    Public Function CopyTable(ByVal dt As DataTable) As DataTable
        Return dt.Copy()
    End Function
    Public Sub CreatePrimaryKey(ByVal dt As DataTable, ByVal column As String)
        dt.PrimaryKey = New DataColumn() {dt.Columns(column)}
    End Sub
    Public Function CreateParameter(ByVal name As String, ByVal value As Object) As OleDbParameter
        Return New OleDbParameter(name, value)
    End Function
    Public Function CmdCreate() As OleDbCommand
        Return New OleDbCommand
    End Function
    Public Function createcmd() As OleDbCommand
        Return New OleDbCommand
    End Function
    ''' <summary>The command's SQL as the server call takes it.</summary>
    Public Function CreateDataAccess(ByVal command As OleDbCommand) As String
        Return command.CommandText
    End Function
    ''' <summary>A command's parameters as the server call takes them.</summary>
    Public Function CmdParameter(ByVal command As Object) As Byte()
        Return App.SessionState.SerializeParameters(command)
    End Function
    Public Function cmdtoSqlargs(ByVal command As Object) As Byte()
        Return App.SessionState.SerializeParameters(command)
    End Function
    Public Function Cmd_Master(ByVal command As Object) As Byte()
        Return App.SessionState.SerializeParameters(command)
    End Function
End Module
