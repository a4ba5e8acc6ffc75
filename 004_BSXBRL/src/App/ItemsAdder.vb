Namespace Global.App
    Public NotInheritable Class ItemsAdder
        ''' <summary>
        ''' Appends the values in order after the existing items.
        ''' </summary>
        Public Shared Sub AddRange(items, values)
            items.AddRange(values)
        End Sub
    End Class
End Namespace
