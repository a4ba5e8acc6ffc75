''' <summary>Cell text and edit helpers of the tree grids (frm_NewTagging1, frm_Particulars).</summary>
Public Module Common_Procedures
    ''' <summary>A cell value as trimmed text; Nothing and DBNull give "".</summary>
    Public Function Rnd_Text(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CStr(value).Trim()
    End Function

    ''' <summary>Undoes an edit: the cell gets its earlier value back and is locked again.</summary>
    Public Sub Esc_Edit_TreeCell(ByVal cell As DataGridViewCell, ByVal oldValue As String)
        cell.Value = oldValue
        cell.ReadOnly = True
    End Sub

    ''' <summary>An editable cell that is still empty is marked as one to fill; a filled one loses the mark.</summary>
    Public Sub Set_or_Remove_MandatoryMark(ByVal grid As DataGridView, ByVal cell As DataGridViewCell)
        cell.Style.BackColor = If(Rnd_Text(cell.Value) = "", Color.LightYellow, grid.DefaultCellStyle.BackColor)
    End Sub
End Module
