Namespace Global.App
    Public NotInheritable Class CommandAccessor
        ''' <summary>
        ''' Returns the command's Parameters collection, resolved through late binding at run time.
        ''' </summary>
        Public Shared Function GetParameters(cmd)
            Return cmd.Parameters
        End Function
    End Class
End Namespace
