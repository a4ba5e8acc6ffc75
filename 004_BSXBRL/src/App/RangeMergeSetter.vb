Namespace Global.App
    Public NotInheritable Class RangeMergeSetter
        Public Shared Sub SetMerge(range As Object, merged As Boolean)
            ' True calls Merge and False calls Unmerge. Apply below does exactly the same.
            If merged Then range.Merge() Else range.Unmerge()
        End Sub
        Public Shared Sub Apply(range As Object, merged As Boolean)
            If merged Then range.Merge() Else range.Unmerge()
        End Sub
    End Class
End Namespace
