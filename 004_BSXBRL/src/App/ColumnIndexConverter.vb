Namespace Global.App
    Public NotInheritable Class ColumnIndexConverter
        Public Shared Function ToColumn(code) As Char
            ' All five methods are ChrW after CInt, turning a character code into a Char, e.g. 65
            ' gives 'A' and 66 gives 'B'.
            Return ChrW(CInt(code))
        End Function
        Public Shared Function FromIndex(code) As Char
            Return ChrW(CInt(code))
        End Function
        Public Shared Function ToChar(code) As Char
            Return ChrW(CInt(code))
        End Function
        Public Shared Function Convert(code) As Char
            Return ChrW(CInt(code))
        End Function
        Public Shared Function ToColumnChar(code) As Char
            Return ChrW(CInt(code))
        End Function
    End Class
End Namespace
