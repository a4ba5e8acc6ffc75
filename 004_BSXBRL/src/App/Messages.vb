Namespace Global.App
    ''' <summary>
    ''' Holds string constants used as keys and prompt texts, plus one styling helper.
    ''' </summary>
    Public NotInheritable Class Messages
        Public Const RoleId As String = "RoleId"
        Public Const RoleURI As String = "RoleURI"
        Public Const NonStandardizeRoleURI As String = "NonStandardizeRoleURI"
        Public Const Path As String = "Path"
        Public Const AccountName As String = "AccountName"
        Public Const Excel_Cell_Data_Delete As String = "Delete the data of the selected cells?"
        Public Const Delete_Message As String = "Delete"
        Public Shared Sub ApplyStyle(item, style)
            ' The choice is made at run time: a Font sets the item's Font. Any other value,
            ' Nothing included, goes to BackColor through late binding.
            If TypeOf style Is Font Then item.Font = style Else item.BackColor = style
        End Sub
    End Class
End Namespace
