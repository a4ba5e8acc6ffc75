''' <summary>Command set-up and parameters for the remote server's calls, called by bare name.</summary>
Module DbParams
    Public Sub SetComType(ByVal cmd As Object, ByVal type As CommandType)
        cmd.CommandType = type
    End Sub
    Public Function sqlcmdaddparameter(ByVal parameters As OleDbParameterCollection, ByVal name As String, ByVal value As Object) As OleDbParameter
        Return parameters.AddWithValue(name, value)
    End Function
    Public Sub SetDBStringParam(ByVal cmd As OleDbCommand, ByVal name As String, ByVal value As Object)
        cmd.Parameters.AddWithValue(name, SessionState.ToStr(value))
    End Sub
    Public Sub SetDBLongParam(ByVal cmd As OleDbCommand, ByVal name As String, ByVal value As Object)
        cmd.Parameters.AddWithValue(name, CLng(Val(value)))
    End Sub
    Public Function ToByteArray(ByVal cmd As Object) As Byte()
        Return SessionState.SerializeParameters(cmd)
    End Function
    Public Function wsGetInDataReturnStringParameters(ByVal cmd As Object) As Byte()
        Return SessionState.SerializeParameters(cmd)
    End Function
    Public Function SelDt(ByVal ds As DataSet, ByVal tableName As String) As DataTable
        Return ds.Tables(tableName)
    End Function
    ''' <summary>The rows of a table that pass the filter, in the given order, as a table of their own.</summary>
    Public Function setSearch(ByVal table As DataTable, ByVal filter As String, ByVal sort As String) As DataTable
        Dim result As DataTable = table.Clone()
        For Each dr As DataRow In table.Select(filter, sort)
            result.ImportRow(dr)
        Next
        Return result
    End Function
End Module
