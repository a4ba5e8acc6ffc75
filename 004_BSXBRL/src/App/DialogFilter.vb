Namespace Global.App
    Public NotInheritable Class DialogFilter
        Public Shared Sub SetFilter(dialog, filter)
            ' Label and pattern pairs separated by "|", for example "Text files (*.txt)|*.txt".
            dialog.Filter = filter
        End Sub
        Public Shared Sub Apply(dialog, filter)
            ' Same as SetFilter.
            dialog.Filter = filter
        End Sub
    End Class
End Namespace
