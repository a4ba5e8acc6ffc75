Namespace Global.App
    Public NotInheritable Class MinimumSizeSetter
        ''' <summary>
        ''' Sets MinimumSize by late binding, so any object with that property is accepted.
        ''' </summary>
        Public Shared Sub Apply(control, size)
            control.MinimumSize = size
        End Sub
    End Class
End Namespace
