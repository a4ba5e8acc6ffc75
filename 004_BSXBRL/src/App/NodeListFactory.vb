Namespace Global.App
    Public NotInheritable Class NodeListFactory
        ''' <summary>A new, empty list of element nodes (ReoGridForm's node and child lists).</summary>
        Public Shared Function Create() As List(Of Global.BSXBRL.ElementNode)
            Return New List(Of Global.BSXBRL.ElementNode)()
        End Function
    End Class
End Namespace
