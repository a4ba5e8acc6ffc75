Namespace Global.App
    ''' <summary>
    ''' Sets a control's accessible name, with AccessibleName looked up at run time.
    ''' </summary>
    Public NotInheritable Class AccessibleNameSetter
        Public Shared Sub Apply(control, name)
            control.AccessibleName = name
        End Sub
    End Class
End Namespace
