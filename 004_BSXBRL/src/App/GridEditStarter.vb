Namespace Global.App
    Public NotInheritable Class GridEditStarter
        ''' <summary>
        ''' Both functions call BeginEdit. selectAll decides whether the cell's content starts
        ''' selected, and the Boolean result tells whether edit mode was actually entered.
        ''' </summary>
        Public Shared Function Apply(grid As Object, selectAll As Boolean) As Boolean
            Return grid.BeginEdit(selectAll)
        End Function
        Public Shared Function BeginEdit(grid As Object, selectAll As Boolean) As Boolean
            Return grid.BeginEdit(selectAll)
        End Function
    End Class
End Namespace
