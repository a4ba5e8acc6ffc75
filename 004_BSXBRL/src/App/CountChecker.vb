Namespace Global.App
    Public NotInheritable Class CountChecker
        ''' <summary>
        ''' Each of the first six methods calls the class's own Len below, not Strings.Len directly.
        ''' </summary>
        Public Shared Function GetLength(s) As Integer
            Return Len(CStr(s))
        End Function
        Public Shared Function Length(s) As Integer
            Return Len(CStr(s))
        End Function
        Public Shared Function GetCount(s) As Integer
            Return Len(CStr(s))
        End Function
        Public Shared Function Check(s) As Integer
            Return Len(CStr(s))
        End Function
        Public Shared Function Count(s) As Integer
            Return Len(CStr(s))
        End Function
        ''' <summary>
        ''' Inside this class, an unqualified Len binds to this method, so every other counter ends
        ''' here. Strings.Len returns 0 for Nothing.
        ''' </summary>
        Public Shared Function Len(s) As Integer
            Return Strings.Len(CStr(s))
        End Function
        Public Shared Function LengthOf(s) As Integer
            Return Len(CStr(s))
        End Function
    End Class
End Namespace
