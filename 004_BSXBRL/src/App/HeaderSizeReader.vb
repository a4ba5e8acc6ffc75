Namespace Global.App
    Public NotInheritable Class HeaderSizeReader
        ''' <summary>
        ''' GetSize returns the Height as a single Integer, not a Size; GetWidth returns the Width.
        ''' Both are converted at run time.
        ''' </summary>
        Public Shared Function GetSize(header As Object) As Integer
            Return header.Height
        End Function
        Public Shared Function GetWidth(header As Object) As Integer
            Return header.Width
        End Function
    End Class
End Namespace
