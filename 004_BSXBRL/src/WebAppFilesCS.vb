Namespace WebAppFilesCS
    ''' <summary>Names of the role details table Frm_Design reads: its parameters as the role statements write them.</summary>
    Public NotInheritable Class GlobalStringVariable
        Public Const Tbl_Standard_Extended As String = "Tbl_Standard_Extended"
        ''' <summary>The column that holds a role's reference (the value bound to @TagRef).</summary>
        Public Const Name As String = "TagRef"
        Public Const Equal_Operator As String = "="
        Public Const TagRef As String = "@TagRef"
        Public Const RoleLabel As String = "@RoleLabel"
        Public Const RoleDefinitions As String = "@RoleDefinition"
        Public Const IsRole As String = "@IsRole"
        Public Const Decimal_Value As String = "."
    End Class
End Namespace
