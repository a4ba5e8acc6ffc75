Namespace Global.App
    Public NotInheritable Class ClickedItemReader
        ''' <summary>
        ''' Reads ClickedItem from the event arguments.
        ''' </summary>
        Public Shared Function GetClickedItem(e As Object) As Object
            Return e.ClickedItem
        End Function
    End Class
End Namespace
