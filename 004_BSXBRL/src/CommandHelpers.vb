''' <summary>Builds the pieces RemoteServer.ExecuteNonQueryNew takes from an OleDbCommand.</summary>
Public Module CommandHelpers
    ''' <summary>
    ''' Each read returns a new command, so settings made on one read do not carry over to the next.
    ''' </summary>
    Public ReadOnly Property dbCommand As OleDbCommand
        Get
            Return New OleDbCommand
        End Get
    End Property

    Public Function DbQuery(ByVal cmd As OleDbCommand) As String
        Return cmd.CommandText
    End Function

    ''' <summary>
    ''' The parameters go to the server as bytes, beside the SQL text DbQuery gives.
    ''' </summary>
    Public Function ExecuteNonQueryNewParam(ByVal cmd As OleDbCommand) As Byte()
        Return SessionState.SerializeParameters(cmd)
    End Function
End Module

Public NotInheritable Class DBCon
    Public Shared Function GetCommand() As OleDbCommand
        Return New OleDbCommand
    End Function
End Class
