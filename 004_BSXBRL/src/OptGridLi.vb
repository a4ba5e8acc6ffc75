''' <summary>BalanceSheetForm.4.vb: the layout the form change button switches to from layout 1.</summary>
Public NotInheritable Class OptGridLi
    Public Const ID As Integer = 0
End Class
