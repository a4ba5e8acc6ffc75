Namespace Global.App
    Public NotInheritable Class CommandTextSetter
        ''' <summary>
        ''' Assigns CommandText by late binding. SetCommandText, Apply and SetValue make the same
        ''' assignment, and none of them checks or trims the text.
        ''' </summary>
        Public Shared Sub SetText(cmd, text)
            cmd.CommandText = text
        End Sub
        Public Shared Sub SetCommandText(cmd, text)
            cmd.CommandText = text
        End Sub
        Public Shared Sub Apply(cmd, text)
            cmd.CommandText = text
        End Sub
        Public Shared Sub SetValue(cmd, text)
            cmd.CommandText = text
        End Sub
    End Class
End Namespace
