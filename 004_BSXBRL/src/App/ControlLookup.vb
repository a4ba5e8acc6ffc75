Namespace Global.App
    Public NotInheritable Class ControlLookup
        Public Shared Function GetTag(control)
            ' Returns Tag untyped, which is Nothing if it was never set.
            Return control.Tag
        End Function
        ''' <summary>
        ''' Returns Name converted to String at run time.
        ''' </summary>
        Public Shared Function GetName(control) As String
            Return control.Name
        End Function
    End Class
End Namespace
