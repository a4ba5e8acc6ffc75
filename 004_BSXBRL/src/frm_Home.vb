''' <summary>What the footnote details dialog hands back to the form that opened it.</summary>
Public Module frm_Home
    Public dt_SaveData As New DataTable
    Public CurrYrFootNote As String = ""
    Public PrvYrFootNote As String = ""
    Public SaveWidFootNote_Flag As Boolean
    Public Save_Flag As Boolean
End Module
