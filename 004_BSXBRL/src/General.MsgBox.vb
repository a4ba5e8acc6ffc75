Partial Public Module General
    ''' <summary>
    ''' Titled overload of gen_MsgBox; OkOnly shows the user a single button.
    ''' </summary>
    Public Function gen_MsgBox(ByVal message As String, ByVal title As String) As MsgBoxResult
        Return MsgBox(message, MsgBoxStyle.OkOnly, title)
    End Function
End Module
