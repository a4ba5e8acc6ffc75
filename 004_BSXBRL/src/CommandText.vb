''' <summary>
''' Hands an OleDbCommand to RemoteServer.ExecuteNonQueryNew as its SQL text and its packed parameters.
''' </summary>
Module CommandText
    ' ExecuteNonQueryNew returns the number of rows written; one row is success.
    Public Const RET_SUCCESS As Integer = 1

    Public objComFun As New ComFun

    Public Function NonQuery(ByVal cmd As OleDbCommand) As String
        Return cmd.CommandText
    End Function

    Public Function pub_ExecuteScaler(ByVal cmd As OleDbCommand) As Byte()
        Return SessionState.SerializeParameters(cmd)
    End Function
End Module
