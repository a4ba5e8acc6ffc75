Namespace Global.App
    Public NotInheritable Class CheckBoxFactory
        ''' <summary>
        ''' Creates a new, unconfigured CheckBox on each call.
        ''' </summary>
        Public Shared Function Create() As CheckBox
            Return New CheckBox()
        End Function
    End Class
End Namespace
