Namespace Global.App
    Public NotInheritable Class CommandFactory
        Public Shared Function Create() As OleDb.OleDbCommand
            Return New OleDb.OleDbCommand()
        End Function
        Public Shared Function CreateCommand() As OleDb.OleDbCommand
            Return New OleDb.OleDbCommand()
        End Function
        Public Shared Function aald() As OleDb.OleDbCommand
            Return New OleDb.OleDbCommand()
        End Function
        Public Shared Function GetCommand() As OleDb.OleDbCommand
            Return New OleDb.OleDbCommand()
        End Function
        Public Shared Function CollectCommand() As OleDb.OleDbCommand
            Return New OleDb.OleDbCommand()
        End Function
        Public Shared Function NewCommand() As OleDb.OleDbCommand
            Return New OleDb.OleDbCommand()
        End Function
    End Class
End Namespace
