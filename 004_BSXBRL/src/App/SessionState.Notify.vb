Namespace Global.App
Partial Module SessionState
    ''' <summary>
    ''' Shows the message box with one to three captioned buttons (Frm_ShowMsg.SendOption takes the same
    ''' arguments); the caption of the button pressed is left in AppSettings.CategoryName.
    ''' </summary>
    Public Sub Notify(ByVal noOfButtons As Integer, ByVal message As String, ByVal title As String, Optional ByVal btn1 As String = "", Optional ByVal btn2 As String = "", Optional ByVal btn3 As String = "")
        Dim frm As New Global.BSXBRL.Frm_ShowMsg
        frm.SendOption(noOfButtons, message, title, btn1, btn2, btn3)
        frm.ShowDialog()
    End Sub
    ''' <summary>The caption of a Frm_ShowMsg button: the choice its callers compare with the captions they passed.</summary>
    Public Function getCtrl(ByVal btn As Button) As String
        Return btn.Text
    End Function
End Module
End Namespace
