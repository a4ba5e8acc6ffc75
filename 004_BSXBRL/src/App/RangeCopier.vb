Namespace Global.App
    Public NotInheritable Class RangeCopier
        ''' <summary>
        ''' Calls the range's Copy with the destination as its only argument.
        ''' </summary>
        Public Shared Sub CopyRange(range As Object, destination As Object)
            range.Copy(destination)
        End Sub
    End Class
End Namespace
