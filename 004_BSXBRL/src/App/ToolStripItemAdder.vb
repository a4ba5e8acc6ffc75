Namespace Global.App
    Public NotInheritable Class ToolStripItemAdder
        ''' <summary>
        ''' Calls Add late-bound and discards whatever the collection's Add returns.
        ''' </summary>
        Public Shared Sub Add(items, item)
            items.Add(item)
        End Sub
    End Class
End Namespace
