Namespace Global.App
    Public NotInheritable Class NamedItemFinder
        Public Shared Function FindByName(items As Object, name As Object) As Object
            ' Returns the first item whose Name equals name, compared by late binding. An empty
            ' collection or no match gives Nothing.
            For Each item In items
                If item.Name = name Then Return item
            Next
            Return Nothing
        End Function
    End Class
End Namespace
