Namespace Global.App
    ''' <summary>
    ''' Calls the writer's Write, and the overload is chosen at run time from the value's type.
    ''' </summary>
    Public NotInheritable Class StreamValueWriter
        Public Shared Sub WriteValue(writer As Object, value As Object)
            writer.Write(value)
        End Sub
    End Class
End Namespace
