Namespace Global.App
    Public NotInheritable Class KeyCodeReader
        Public Shared Function GetKeyCode(e) As Integer
            ' A KeyPress yields the character code, while other key events yield KeyCode without
            ' modifiers. So typing "a" gives 97 from KeyPress but Keys.A, 65, from KeyDown.
            Return If(TypeOf e Is KeyPressEventArgs, AscW(e.KeyChar), CInt(e.KeyCode))
        End Function
        ''' <summary>
        ''' Delegates to GetKeyCode, so both names agree.
        ''' </summary>
        Public Shared Function GetKeyValue(e) As Integer
            Return GetKeyCode(e)
        End Function
    End Class
End Namespace
