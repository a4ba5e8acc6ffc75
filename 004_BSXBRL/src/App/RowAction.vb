Namespace Global.App
    Public NotInheritable Class RowAction
        Public Shared Sub Invoke(range)
            ' Calls Delete on the range that is passed in.
            range.Delete()
        End Sub
    End Class
End Namespace
