Namespace Global.App
    Public NotInheritable Class ComboItemReader
        ''' <summary>
        ''' Uses the collection's default property, resolved at run time, so the collection decides
        ''' how index is read.
        ''' </summary>
        Public Shared Function GetItem(items As Object, index As Object) As Object
            Return items(index)
        End Function
    End Class
End Namespace
