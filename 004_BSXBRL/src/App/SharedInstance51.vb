Namespace Global.App
    Public NotInheritable Class SharedInstance51
        Public Shared Function CreateCommand(commandText As Object, connection As Object) As Object
            Dim command = connection.CreateCommand()
            command.CommandText = commandText
            Return command
        End Function
    End Class
End Namespace
