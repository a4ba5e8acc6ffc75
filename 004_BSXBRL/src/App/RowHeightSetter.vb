Namespace Global.App
    Public NotInheritable Class RowHeightSetter
        Public Shared Sub SetHeight(range, height)
            ' SetHeight and SetRowHeight both assign height to RowHeight at run time.
            range.RowHeight = height
        End Sub
        Public Shared Sub SetRowHeight(range, height)
            range.RowHeight = height
        End Sub
    End Class
End Namespace
