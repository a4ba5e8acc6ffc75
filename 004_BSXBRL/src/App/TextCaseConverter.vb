Namespace Global.App
    Public NotInheritable Class TextCaseConverter
        ''' <summary>
        ''' Mode is cast to VbStrConv and localeId picks the culture; for example, ProperCase turns
        ''' "hello world" into "Hello World".
        ''' </summary>
        Public Shared Function Convert(text, mode, localeId) As String
            Return StrConv(CStr(text), CType(mode, VbStrConv), CInt(localeId))
        End Function
        Public Shared Function ConvertCase(text, mode, localeId) As String
            Return Convert(text, mode, localeId)
        End Function
    End Class
End Namespace
