''' <summary>Named SQL texts; each selects the table its name and the forms that run it name.</summary>
Public NotInheritable Class QueryName
    ''' <summary>The trial balance rows frm_ClosingStock reloads and reads back by Guid and Year.</summary>
    Public Const selectTrialBalance As String = "Select * from tb_Trial_Balance"
End Class
