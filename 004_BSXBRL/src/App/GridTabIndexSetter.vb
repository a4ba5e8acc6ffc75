Namespace Global.App
    Public NotInheritable Class GridTabIndexSetter
        Public Shared Sub Apply(grid As Object, index As Object)
            ' Sets the control's place in the tab order; lower values receive focus earlier.
            grid.TabIndex = index
        End Sub
    End Class
End Namespace
