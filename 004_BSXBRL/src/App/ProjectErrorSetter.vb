Namespace Global.App
    Public NotInheritable Class ProjectErrorSetter
        Public Shared Sub SetError(ex As Exception, lineNumber As Object)
            ' Records ex in the Err object with lineNumber as Erl; lineNumber must convert to
            ' Integer.
            Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex, CInt(lineNumber))
        End Sub
    End Class
End Namespace
