''' <summary>
''' Stand-in for frm_SelectTallyXml.SendOption while frm_SelectTallyXml.vb is not yet compiling (frm_TagTrial calls
''' it): delete this file when frm_SelectTallyXml.vb comes in.
''' </summary>
Partial Public Class frm_SelectTallyXml
    Private _sendOptionPeriods As DataTable
    Public Sub SendOption(ByVal Yr As String, ByVal dtPrd As DataTable)
        If Yr = AppSettings.Original Then
            WebCombo1.SelectedIndex = EnumLookup.GetInt(311728)
        ElseIf Yr = AppSettings.Current Then
            WebCombo1.SelectedIndex = EnumLookup.GetInt(311736)
        End If
        WebCombo1.Enabled = EnumLookup.GetInt(311740) <> 0
        _sendOptionPeriods = dtPrd
    End Sub
End Class
