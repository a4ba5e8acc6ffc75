Namespace Global.App
    Public NotInheritable Class ControlTagReader2
        ''' <summary>
        ''' Same late-bound Tag read as ControlTagReader, returned as Object, Nothing when unset.
        ''' </summary>
        Public Shared Function GetTag(control)
            Return control.Tag
        End Function
    End Class
End Namespace
