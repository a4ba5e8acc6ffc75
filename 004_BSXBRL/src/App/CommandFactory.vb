Namespace Global.App
    Public NotInheritable Class CommandFactory
        ''' <summary>
        ''' Returns a new OleDbCommand with no connection, text or parameters set. The caller owns
        ''' it and must dispose it, for example through CommandDisposer.
        ''' </summary>
        Public Shared Function Create() As Global.OleDbCommand
            Return New Global.OleDbCommand()
        End Function
        ''' <summary>
        ''' CreateCommand, GetCommand and NewCommand each build a new, separate command in the same
        ''' way.
        ''' </summary>
        Public Shared Function CreateCommand() As Global.OleDbCommand
            Return New Global.OleDbCommand()
        End Function
        Public Shared Function GetCommand() As Global.OleDbCommand
            Return New Global.OleDbCommand()
        End Function
        Public Shared Function NewCommand() As Global.OleDbCommand
            Return New Global.OleDbCommand()
        End Function
    End Class
End Namespace
