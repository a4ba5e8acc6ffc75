''' <summary>How the notes spreadsheet shows a sheet (frm_TagNotes): grid lines, scroll bars and headings, all shown.</summary>
Public NotInheritable Class mdlNotes
    Public Shared MSExcelGridLinesDisplay As Boolean = True
    Public Shared MSExcelScrollBarDisplayed As Boolean = True
    Public Shared MSExcelHeadingsDisplay As Boolean = True
End Class
