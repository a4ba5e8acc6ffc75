Imports System.Data
Imports System.IO
Imports System.IO.Compression

Namespace WebControlCS
    ''' <summary>
    ''' Packs a DataSet or DataTable (schema and rows, as XML) into gzip bytes for the trip between
    ''' RemoteServer and its clients, and unpacks them again. A table travels inside a DataSet of its own.
    ''' </summary>
    Public Class DataSetCodec
        Public Shared Function CompressDataSet(ByVal ds As DataSet) As Byte()
            Dim ms As New MemoryStream()
            Using zip As New GZipStream(ms, CompressionMode.Compress)
                ds.WriteXml(zip, XmlWriteMode.WriteSchema)
            End Using
            Return ms.ToArray()
        End Function

        Public Shared Function CompressDataTable(ByVal dt As DataTable) As Byte()
            Dim ds As New DataSet()
            ds.Tables.Add(dt.Copy())
            Return CompressDataSet(ds)
        End Function

        ''' <summary>The callers' second argument is accepted and not read.</summary>
        Public Shared Function DecompressDataSet(ByVal data() As Byte, Optional ByVal flag As Integer = 0) As DataSet
            Dim ds As New DataSet()
            Using zip As New GZipStream(New MemoryStream(data), CompressionMode.Decompress)
                ds.ReadXml(zip, XmlReadMode.ReadSchema)
            End Using
            Return ds
        End Function

        ''' <summary>The callers' second argument is accepted and not read.</summary>
        Public Shared Function DecompressDataTable(ByVal data() As Byte, Optional ByVal flag As Integer = 0) As DataTable
            ' The table leaves its carrier DataSet so that the caller can add it to a DataSet of its own.
            Dim ds As DataSet = DecompressDataSet(data)
            Dim dt As DataTable = ds.Tables(0)
            ds.Tables.Remove(dt)
            Return dt
        End Function
    End Class
End Namespace
