Namespace Global.App
    Public NotInheritable Class DocumentSelectionReader
        Public Shared Function GetRange(document As Object) As Object
            ' Late-bound read of the current selection, returned as Object.
            Return document.Selection
        End Function
    End Class
End Namespace
