Namespace Global.App
    Public NotInheritable Class ControlTagReader
        ''' <summary>
        ''' Returns the Tag as Object, or Nothing when none was set.
        ''' </summary>
        Public Shared Function ReadTag(control)
            Return control.Tag
        End Function
        ''' <summary>
        ''' Same read as ReadTag.
        ''' </summary>
        Public Shared Function GetTag(control)
            Return control.Tag
        End Function
    End Class
End Namespace
