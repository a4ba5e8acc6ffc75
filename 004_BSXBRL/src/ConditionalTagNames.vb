''' <summary>
''' The table Frm_ConditionalTags keeps a condition's heading (sheet code 100) and body (101) in,
''' and the columns it reads them back by, as its own INSERT names them.
''' </summary>
Public Module ConditionalTagNames
    Public Const g_HaveManageTable As String = "HaveManageTable"
    Public Const ColElementName As String = "ObjectName"
    Public Const ColSheetCode As String = "SheetCode"
    Public Const ColNaiyou As String = "Naiyou"
    ''' <summary>The one language the rows are written for.</summary>
    Public Const G_STR_LANG As String = "0"

    ''' <summary>A value as text: "" for Nothing or DBNull.</summary>
    Public Function CStmt(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CStr(value)
    End Function
End Module
