''' <summary>BalanceSheetForm.4.vb: the layout the form change button switches to from any other layout.</summary>
Public NotInheritable Class OptGridTSA
    Public Const ID As Integer = 1
End Class
