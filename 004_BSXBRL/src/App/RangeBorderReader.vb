Namespace Global.App
    Public NotInheritable Class RangeBorderReader
        ''' <summary>
        ''' Returns whatever the range's Border member yields, looked up at run time.
        ''' </summary>
        Public Shared Function GetBorder(range As Object) As Object
            Return range.Border
        End Function
    End Class
End Namespace
