Namespace Global.App
    Public NotInheritable Class TextLengthReader
        ''' <summary>
        ''' Len counts characters, and Nothing gives a length of 0.
        ''' </summary>
        Public Shared Function GetLength(text) As Integer
            Return Len(CStr(text))
        End Function
    End Class
End Namespace
