Namespace Global.App
    Public NotInheritable Class ElementTextReader
        ''' <summary>
        ''' Returns the element's InnerText late-bound, converted to String at run time.
        ''' </summary>
        Public Shared Function GetInnerText(element As Object) As String
            Return element.InnerText
        End Function
    End Class
End Namespace
