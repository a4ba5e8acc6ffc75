Namespace Global.App
    Public NotInheritable Class CommandTextReader
        ''' <summary>
        ''' Returns CommandText converted to String, and prepares, serializes or builds nothing.
        ''' </summary>
        Public Shared Function GetCommandText(cmd) As String
            Return cmd.CommandText
        End Function
        ''' <summary>
        ''' Each of the remaining methods, including Prepare, Wrap, Convert, Serialize and Build,
        ''' returns the same CommandText and has no other effect. Prepare does not call the
        ''' command's own Prepare method, so nothing is sent to the data source.
        ''' </summary>
        Public Shared Function GetText(cmd) As String
            Return cmd.CommandText
        End Function
        Public Shared Function GetCommand(cmd) As String
            Return cmd.CommandText
        End Function
        Public Shared Function Prepare(cmd) As String
            Return cmd.CommandText
        End Function
        Public Shared Function Wrap(cmd) As String
            Return cmd.CommandText
        End Function
        Public Shared Function Convert(cmd) As String
            Return cmd.CommandText
        End Function
        Public Shared Function GetQuery(cmd) As String
            Return cmd.CommandText
        End Function
        Public Shared Function Serialize(cmd) As String
            Return cmd.CommandText
        End Function
        Public Shared Function FromCommand(cmd) As String
            Return cmd.CommandText
        End Function
        Public Shared Function Build(cmd) As String
            Return cmd.CommandText
        End Function
    End Class
End Namespace
