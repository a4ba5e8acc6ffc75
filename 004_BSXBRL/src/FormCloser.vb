''' <summary>frm_auditor.vb and Frm_CstmTaggingWord.11.vb: a form closed through a shared helper.</summary>
Public NotInheritable Class ClassBase
    Public Shared Sub FormClose(ByVal frm As Form)
        frm.Close()
    End Sub
End Class

Public NotInheritable Class Cls_All_iMintReg
    Public Shared Sub FormClose(ByVal frm As Form)
        frm.Close()
    End Sub
End Class
