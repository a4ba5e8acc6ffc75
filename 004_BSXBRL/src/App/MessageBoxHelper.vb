Namespace Global.App
    Public NotInheritable Class MessageBoxHelper
        ''' <summary>
        ''' The style number is cast to MsgBoxStyle, so button and icon flags must be combined into
        ''' one value.
        ''' </summary>
        Public Shared Function Show(prompt, style, title) As MsgBoxResult
            Return MsgBox(prompt, CType(style, MsgBoxStyle), title)
        End Function
        ''' <summary>
        ''' Identical to Show.
        ''' </summary>
        Public Shared Function ShowMessage(prompt, style, title) As MsgBoxResult
            Return MsgBox(prompt, CType(style, MsgBoxStyle), title)
        End Function
    End Class
End Namespace
