Namespace Global.App
    Public NotInheritable Class ZipExtractor
        ''' <summary>
        ''' Passes path and action unchanged to the archive's own ExtractAll, which is resolved at
        ''' run time.
        ''' </summary>
        Public Shared Sub ExtractAll(zip As Object, path As Object, action As Object)
            zip.ExtractAll(path, action)
        End Sub
    End Class
End Namespace
