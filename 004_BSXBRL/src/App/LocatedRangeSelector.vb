Namespace Global.App
    Public NotInheritable Class LocatedRangeSelector
        Public Shared Sub Apply(range As Object)
            ' In Excel, Select fails when the range's sheet is not the active sheet.
            range.Select()
        End Sub
    End Class
End Namespace
