Namespace Global.App
    Public NotInheritable Class ConnectionCommandFactory
        ''' <summary>
        ''' Asks the connection to create the command, so the command comes back already bound to
        ''' that connection, and then sets its text.
        ''' </summary>
        Public Shared Function CreateCommand(commandText As Object, connection As Object) As Object
            Dim command = connection.CreateCommand()
            command.CommandText = commandText
            Return command
        End Function
    End Class
End Namespace
