Imports System.IO

Namespace Global.Web.Ziper.Zip
    ''' <summary>
    ''' The zip stream clsZip.ZipFile writes one file into: an entry is opened with PutNextEntry and
    ''' filled with Write. Written over Ionic.Zip's ZipOutputStream.
    ''' </summary>
    Public Class WebZipOutStream
        Private ReadOnly _zip As Ionic.Zip.ZipOutputStream

        Public Sub New(ByVal output As Stream)
            _zip = New Ionic.Zip.ZipOutputStream(output)
        End Sub

        ''' <summary>0 (store) to 9 (best).</summary>
        Public Sub SetLevel(ByVal level As Integer)
            _zip.CompressionLevel = CType(level, Ionic.Zlib.CompressionLevel)
        End Sub

        Public Sub PutNextEntry(ByVal entry As WebZipEntry)
            _zip.PutNextEntry(entry.Name).LastModified = entry.DateTime
        End Sub

        Public Sub Write(ByVal buffer As Byte(), ByVal offset As Integer, ByVal count As Integer)
            _zip.Write(buffer, offset, count)
        End Sub

        ''' <summary>The entry ends with the next PutNextEntry or Close.</summary>
        Public Sub CloseEntry()
        End Sub

        Public Sub Close()
            _zip.Close()
        End Sub
    End Class

    Public Class WebZipEntry
        Public ReadOnly Name As String
        Public DateTime As Date = Date.Now

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub
    End Class

    ''' <summary>The log clsZip writes its archive names and errors to (Log.txt beside the program).</summary>
    Public Class LogError
        Public Class Log
            Public Shared Sub WriteLogFile(ByVal text As String)
                File.AppendAllText(Path.Combine(Application.StartupPath, "Log.txt"), Date.Now.ToString() & " " & text & vbCrLf)
            End Sub

            Public Shared Sub WriteToErrorLogNew(ByVal ex As Exception)
                WriteLogFile(ex.ToString())
            End Sub
        End Class
    End Class

    Public Module ZipTest
        ''' <summary>0 when the archive reads back whole, 1 when it does not.</summary>
        Public Function FileTest(ByVal path As String) As Integer
            Return If(Ionic.Zip.ZipFile.CheckZip(path), 0, 1)
        End Function
    End Module
End Namespace
