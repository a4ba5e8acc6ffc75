Namespace Global.App
    Public NotInheritable Class GridColumnReader
        ''' <summary>
        ''' Both functions index the collection with whatever is passed, so an Integer selects by
        ''' position, and a String selects by name where the collection supports that.
        ''' </summary>
        Public Shared Function GetColumn(columns As Object, index As Object) As Object
            Return columns(index)
        End Function
        Public Shared Function GetItem(columns As Object, index As Object) As Object
            Return columns(index)
        End Function
    End Class
End Namespace
