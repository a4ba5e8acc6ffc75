Namespace Global.App
    Public NotInheritable Class FileOpener
        ''' <summary>
        ''' Converts mode to IO.FileMode and opens a stream; the caller owns it and must close it.
        ''' </summary>
        Public Shared Function Open(path, mode) As IO.FileStream
            Return New IO.FileStream(CStr(path), CType(mode, IO.FileMode))
        End Function
    End Class
End Namespace
