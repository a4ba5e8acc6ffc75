Namespace Global.App
    Public NotInheritable Class RangeMerger
        Public Shared Sub Merge(range As Object)
            ' Merge and Apply both call Merge only. To unmerge, call RangeMergeSetter with False.
            range.Merge()
        End Sub
        Public Shared Sub Apply(range As Object)
            range.Merge()
        End Sub
    End Class
End Namespace
