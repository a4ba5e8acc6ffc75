Imports System.Runtime.CompilerServices

''' <summary>What the forms hand RemoteServer as the serialised object of a call.</summary>
Public Module RemoteCallSerialization
    ''' <summary>A command's parameter values, as ExecuteNonQueryNew takes them.</summary>
    <Extension>
    Public Function SerializeObjForRemoteCall(ByVal cmd As OleDbCommand) As Byte()
        Return SessionState.SerializeParameters(cmd)
    End Function

    ''' <summary>A file's contents.</summary>
    <Extension>
    Public Function SerializeObjForRemoteCall(ByVal file As IO.FileInfo) As Byte()
        Return IO.File.ReadAllBytes(file.FullName)
    End Function
End Module
