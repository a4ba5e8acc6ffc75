Namespace Global.App
    Public NotInheritable Class CharConverter
        ''' <summary>
        ''' Converts code to Integer, then ChrW maps it to that UTF-16 character, e.g. 65 gives 'A'.
        ''' </summary>
        Public Shared Function ToChar(code) As Char
            Return ChrW(CInt(code))
        End Function
    End Class
End Namespace
