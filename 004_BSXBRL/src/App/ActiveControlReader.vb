Namespace Global.App
    Public NotInheritable Class ActiveControlReader
        ''' <summary>
        ''' Reads ActiveControl through late binding, so any object that exposes that property
        ''' works.
        ''' </summary>
        Public Shared Function GetControl(form As Object) As Object
            Return form.ActiveControl
        End Function
    End Class
End Namespace
