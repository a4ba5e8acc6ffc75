Namespace Global.App
    Public NotInheritable Class ItemsArrayUtil
        ''' <summary>
        ''' Same call as ItemsAdder.AddRange.
        ''' </summary>
        Public Shared Sub AddRange(items, values)
            items.AddRange(values)
        End Sub
    End Class
End Namespace
