''' <summary>
''' frm_TagNotes: the names its other pieces read and no file defined. Table and column names the code shows no value
''' for stand for themselves.
''' </summary>
Partial Public Class frm_TagNotes
    Private Const Cell_Col As String = "Cell_Col"
    Private Const MenuItem_Formula As String = "MenuItem_Formula"
    Private Const INDEX_VALUE As String = "INDEX_VALUE"
    Private Const col_Location As String = "col_Location"
    Private Const coltext_ID As String = "coltext_ID"
    Private Const coltext_location As String = "coltext_location"
    Private Const RName_Root As String = "RName_Root"
    ''' <summary>The startup path of the connection string, as InitialiseConn takes it.</summary>
    Private ReadOnly createfiles As String = Application.StartupPath
    Private Function f_LogInfoWindowsUser() As String
        Return Application.StartupPath
    End Function
End Class
