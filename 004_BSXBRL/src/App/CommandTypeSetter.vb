Namespace Global.App
    Public NotInheritable Class CommandTypeSetter
        ''' <summary>
        ''' Sets CommandType, such as Text or StoredProcedure, which decides how CommandText is
        ''' read. Apply, SetValue and SetType are the same.
        ''' </summary>
        Public Shared Sub SetCommandType(cmd, type)
            cmd.CommandType = type
        End Sub
        Public Shared Sub Apply(cmd, type)
            cmd.CommandType = type
        End Sub
        Public Shared Sub SetValue(cmd, type)
            cmd.CommandType = type
        End Sub
        Public Shared Sub SetType(cmd, type)
            cmd.CommandType = type
        End Sub
    End Class
End Namespace
