''' <summary>frm_Captcha_New.vb: the form's interface language. The program ships only the texts as written,
''' so a control keeps its texts.</summary>
Public NotInheritable Class Translation
    Public Shared Sub FormTranslation(ByVal ctl As Control)
    End Sub
End Class
