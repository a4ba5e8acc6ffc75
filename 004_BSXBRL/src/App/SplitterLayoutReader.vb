Namespace Global.App
    ''' <summary>
    ''' GetSplitterDistance and GetOffset both return SplitterDistance, and GetWidth returns the
    ''' container's Width. Each result is converted to Integer at run time, so the late-bound
    ''' members must yield numbers.
    ''' </summary>
    Public NotInheritable Class SplitterLayoutReader
        Public Shared Function GetSplitterDistance(splitContainer As Object) As Integer
            Return splitContainer.SplitterDistance
        End Function
        Public Shared Function GetWidth(splitContainer As Object) As Integer
            Return splitContainer.Width
        End Function
        Public Shared Function GetOffset(splitContainer As Object) As Integer
            Return splitContainer.SplitterDistance
        End Function
    End Class
End Namespace
