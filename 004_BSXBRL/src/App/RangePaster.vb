Namespace Global.App
    Public NotInheritable Class RangePaster
        Public Shared Sub Paste(range)
            ' Paste is given no target, so where the data goes is up to the range object.
            range.Paste()
        End Sub
    End Class
End Namespace
