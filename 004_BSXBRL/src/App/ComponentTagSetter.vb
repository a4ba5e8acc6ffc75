Namespace Global.App
    Public NotInheritable Class ComponentTagSetter
        ''' <summary>
        ''' Stores any object in Tag at run time; Apply does the same.
        ''' </summary>
        Public Shared Sub SetTag(control, tag)
            control.Tag = tag
        End Sub
        Public Shared Sub Apply(control, tag)
            control.Tag = tag
        End Sub
        ''' <summary>
        ''' Writes Text, not Tag.
        ''' </summary>
        Public Shared Sub SetText(control, text)
            control.Text = text
        End Sub
    End Class
End Namespace
