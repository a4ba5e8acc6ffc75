Namespace Global.App
    Public NotInheritable Class ElementNameReader
        ''' <summary>
        ''' Returns the element's Name late-bound, converted to String at run time.
        ''' </summary>
        Public Shared Function GetName(element As Object) As String
            Return element.Name
        End Function
    End Class
End Namespace
