''' <summary>
''' What frm_PendingIssuesAll calls beside the form: the statement that writes an issue's status
''' back, and the packing of a command's parameters for RemoteServer.ExecuteNonQueryNew.
''' </summary>
Module SQL
    ''' <summary>Parameters by position: the new status, then the issue's Id.</summary>
    Public Const UPDATEPENDINGISSUE As String = "UPDATE PendingIssues SET status = ? WHERE Id = ?"
End Module

Module mdl_PendingIssues
    ''' <summary>The command's parameters as the bytes the server unpacks.</summary>
    Public Function oledbtoarray(ByVal cmd As Object) As Byte()
        Return App.SessionState.SerializeParameters(cmd)
    End Function
End Module
