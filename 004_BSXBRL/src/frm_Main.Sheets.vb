''' <summary>
''' What the tagging sheet (Frm_Excel.21.vb) reads through the main window's name and no piece
''' declares: the stored element values it shows and the report whose definitions it picks.
''' </summary>
Partial Public Class frm_Main
    Public Shared dt_Sql_Temp As DataTable = NewValueTable()
    Public Shared ReportID As Integer

    Private Shared Function NewValueTable() As DataTable
        Dim t As New DataTable("dt_Sql_Temp")
        t.Columns.Add("xbrl_elements_id")
        t.Columns.Add("Value")
        Return t
    End Function
End Class
