Namespace Global.App
    Public NotInheritable Class ViewSelectionReader
        Public Shared Function GetSelection(view As Object) As Object
            ' Reads the view's Selection late-bound and returns it as Object.
            Return view.Selection
        End Function
    End Class
End Namespace
