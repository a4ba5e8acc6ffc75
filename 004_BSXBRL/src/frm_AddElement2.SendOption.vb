''' <summary>
''' Stand-in for frm_AddElement2.SendOption while frm_AddElement2.vb is not yet compiling (frm_TagTrial calls it):
''' delete this file when frm_AddElement2.vb comes in.
''' </summary>
Partial Public Class frm_AddElement2
    Public Sub SendOption(ByVal ds As DataSet, ByVal prntName As String, ByVal RleName As String, ByVal addElmnt As Boolean, ByVal trv As TreeGridView, ByVal pid As Integer, ByVal nd As TreeGridNode, Optional ByVal indx As Integer = -1, Optional ByVal CalNd As TreeGridNode = Nothing)
        txt_ParentName.Text = prntName
        txt_ParentName.Enabled = False
        txt_RoleName.Text = RleName
        txt_RoleName.Enabled = False
        cmb_PeriodType.SelectedIndex = 1
    End Sub
End Class
