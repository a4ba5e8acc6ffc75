Namespace Global.App
    Public NotInheritable Class EventKeyCodeGetter
        ''' <summary>
        ''' Returns the key event's KeyCode late-bound, as Object, without converting it.
        ''' </summary>
        Public Shared Function GetKeyCode(e As Object) As Object
            Return e.KeyCode
        End Function
    End Class
End Namespace
