Namespace Global.App
    Public NotInheritable Class ButtonTagUtil
        ''' <summary>
        ''' Stores any object in the control's Tag; the member is resolved at run time.
        ''' </summary>
        Public Shared Sub Apply(button, tag)
            button.Tag = tag
        End Sub
    End Class
End Namespace
