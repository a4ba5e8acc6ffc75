Namespace Global.App
    Public NotInheritable Class MultiSelectSetter
        ''' <summary>
        ''' Turns multiple selection on or off on any object exposing MultiSelect.
        ''' </summary>
        Public Shared Sub Apply(grid As Object, value As Boolean)
            grid.MultiSelect = value
        End Sub
    End Class
End Namespace
