Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Namespace WebControlCS
    ''' <summary>
    ''' Command parameters on the wire: an ArrayList of four ArrayLists (names, values, OleDbType values,
    ''' sizes), serialized to bytes by the client and read back by RemoteServer.
    ''' </summary>
    Public Class ConvertinByte
        Public Shared Function GetArrListByte(ByVal arrList As ArrayList) As Byte()
            Dim ms As New MemoryStream()
            Call New BinaryFormatter().Serialize(ms, arrList)
            Return ms.ToArray()
        End Function

        Public Shared Function GetByteArrList(ByVal data() As Byte) As ArrayList
            Return CType(New BinaryFormatter().Deserialize(New MemoryStream(data)), ArrayList)
        End Function
    End Class
End Namespace
