Imports System.IO
Imports System.IO.Compression

Namespace WebControlCS
    ''' <summary>Gzip packing of a file's bytes for RemoteServer's file transfers.</summary>
    Public Class Compressor
        Public Shared Function Compress(ByVal data() As Byte) As Byte()
            Dim ms As New MemoryStream()
            Using zip As New GZipStream(ms, CompressionMode.Compress)
                zip.Write(data, 0, data.Length)
            End Using
            Return ms.ToArray()
        End Function
    End Class
End Namespace
