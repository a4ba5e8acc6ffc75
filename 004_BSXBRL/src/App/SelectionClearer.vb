Namespace Global.App
    Public NotInheritable Class SelectionClearer
        ''' <summary>
        ''' Empties the collection that is passed by calling its own Clear at run time.
        ''' </summary>
        Public Shared Sub Clear(items As Object)
            items.Clear()
        End Sub
    End Class
End Namespace
