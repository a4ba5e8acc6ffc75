Namespace Global.App
    Public NotInheritable Class ElementInvoker
        ''' <summary>
        ''' Calls the element's InvokeMember with just the name and returns its result.
        ''' </summary>
        Public Shared Function InvokeMember(element, name)
            Return element.InvokeMember(name)
        End Function
    End Class
End Namespace
