Namespace Global.App
    ''' <summary>The period and currency of the report being tagged.</summary>
    Public NotInheritable Class GxtGlobals
        Public Shared ReportFromPeriod As Date = Date.Today
        Public Shared ReportToPeriod As Date = Date.Today
        Public Shared ReportCurrentCurrency As String = ""
    End Class
End Namespace
