Namespace Global.App
    Public NotInheritable Class UpperCaseConverter
        Public Shared Function ReadValue(s) As String
            ' ReadValue and ToUpper both uppercase the text, and Nothing gives an empty string.
            Return UCase(CStr(s))
        End Function
        Public Shared Function ToUpper(s) As String
            Return UCase(CStr(s))
        End Function
        Public Shared Function ISOCodeToName(code) As String
            Try
                ' A code such as "US" gives "United States"; an unknown code, or Nothing, throws
                ' an ArgumentException and the input is returned as it came.
                Return New System.Globalization.RegionInfo(CStr(code)).EnglishName
            Catch ex As ArgumentException
                Return CStr(code)
            End Try
        End Function
    End Class
End Namespace
