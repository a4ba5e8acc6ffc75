Namespace Global.App
Partial Module SessionState
    ''' <summary>The design report's options as Frm_Design last set them: detail, report type, day, rounding and font name.</summary>
    Public ReportOptions As Object() = New Object() {0, 0, 0, 0, ""}

    Public Sub SetReportOptions(ByVal detail As Integer, ByVal reportType As Integer, ByVal day As Integer, ByVal rounding As Integer, ByVal fontName As String)
        ReportOptions = New Object() {detail, reportType, day, rounding, fontName}
    End Sub
End Module
End Namespace
