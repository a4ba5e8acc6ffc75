Namespace Global.App
    Public NotInheritable Class RowHeaderHeightReader
        ''' <summary>
        ''' GetSize and GetHeight both read Height and convert it to Integer.
        ''' </summary>
        Public Shared Function GetSize(header As Object) As Integer
            Return header.Height
        End Function
        Public Shared Function GetHeight(header As Object) As Integer
            Return header.Height
        End Function
    End Class
End Namespace
