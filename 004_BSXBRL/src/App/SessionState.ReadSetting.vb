Namespace Global.App
Partial Module SessionState
    ''' <summary>The period the Tally import filters on: the year chosen at login; left as it is when none is chosen.</summary>
    Public Sub ReadSetting(ByRef period As String)
        If CompanyYear IsNot Nothing Then period = CStr(CompanyYear)
    End Sub
End Module
End Namespace
