''' <summary>
''' frm_cstmTagging: the names its other pieces read and no file defined. Table and column names the code shows no
''' value for stand for themselves; the numbered strings and named constants, whose tables are not part of the
''' source, are "".
''' </summary>
Partial Public Class frm_cstmTagging
    Private Const COL_ELEMENT_ID As String = "COL_ELEMENT_ID"
    Private Const COL_NAME As String = "COL_NAME"
    Private Const COL_TAXONOMY_ID As String = "COL_TAXONOMY_ID"
    Private Const REPORTING_ELEMENTS As String = "REPORTING_ELEMENTS"
    Private Const TOC_ELEMENTS As String = "TOC_ELEMENTS"
    Private Const strXBRLDATA As String = "strXBRLDATA"
    Private Const gb_tag_usingLabel As String = "gb_tag_usingLabel"
    ''' <summary>GetSaveStatus's answers; 0 (no tag, no row) is also what it gives on an error.</summary>
    Private Const NORMAL_ELEMENT As Integer = 0
    Private Const CONTEXTREF_ELEMENT As Integer = 1
    Private Const ISDIMENSION_ELEMENT As Integer = 2
    Private Const FORMATEROORTextBox As Integer = 3
    ''' <summary>Cell styles of a node whose amounts agree and of one whose amounts do not.</summary>
    Private ReadOnly normalstyle As New DataGridViewCellStyle
    Private ReadOnly nonmtchstyle As New DataGridViewCellStyle With {.ForeColor = Color.Red}
    Private Function GetValueOf_Constant(ByVal name As String) As String
        Return ""
    End Function
    Private Function Getstring(Optional ByVal id As Integer = 0) As String
        Return ""
    End Function
    Private Function getString(ByVal text As String) As String
        Return text
    End Function
    ''' <summary>The startup path of the connection string, as InitialiseConn takes it.</summary>
    Private Function Single_User_Windows() As String
        Return Application.StartupPath
    End Function
End Class
