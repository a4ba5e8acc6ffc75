Namespace Global.App
    Public NotInheritable Class MergeCellsSetter
        Public Shared Sub SetMergeCells(range, value)
            ' When True, Excel merges the range into one cell that keeps only the top-left value.
            range.MergeCells = value
        End Sub
    End Class
End Namespace
