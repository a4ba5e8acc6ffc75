Namespace WebControlCS
    ''' <summary>Sorts ListView items by the text of column strColumnType, in the order the list's Sorting shows.</summary>
    Public Class ListColumnSorter
        Implements IComparer

        ''' <summary>
        ''' Index of the sub-item compared; 0 is the item's own text. A missing sub-item compares as
        ''' empty text.
        ''' </summary>
        Public strColumnType As Integer

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim a As ListViewItem = CType(x, ListViewItem), b As ListViewItem = CType(y, ListViewItem)
            Dim ta As String = If(strColumnType < a.SubItems.Count, a.SubItems(strColumnType).Text, "")
            Dim tb As String = If(strColumnType < b.SubItems.Count, b.SubItems(strColumnType).Text, "")
            Dim result As Integer
            ' When both texts are numeric they compare as numbers, so 9 sorts before 10; otherwise
            ' they compare as case-insensitive current-culture text, where 10 comes first.
            If IsNumeric(ta) AndAlso IsNumeric(tb) Then
                result = CDbl(ta).CompareTo(CDbl(tb))
            Else
                result = String.Compare(ta, tb, StringComparison.CurrentCultureIgnoreCase)
            End If
            ' The direction is read from the item's list at compare time, so Sorting must be set
            ' before Sort is called; an item outside any list sorts ascending.
            Return If(a.ListView IsNot Nothing AndAlso a.ListView.Sorting = SortOrder.Descending, -result, result)
        End Function
    End Class

    ''' <summary>Shows the sort direction as an arrow after the sorted column's header text.</summary>
    Public NotInheritable Class LVSort
        Public Shared Sub SetSortIcons(ByVal lv As ListView, ByVal oldColumn As Integer, ByVal newColumn As Integer)
            For Each col As ColumnHeader In lv.Columns
                ' Every header first loses its trailing spaces and arrows, so repeated calls never
                ' stack arrows.
                col.Text = col.Text.TrimEnd(" "c, ChrW(&H25B2), ChrW(&H25BC))
            Next
            If newColumn >= 0 AndAlso newColumn < lv.Columns.Count Then
                lv.Columns(newColumn).Text &= If(lv.Sorting = SortOrder.Descending, " " & ChrW(&H25BC), " " & ChrW(&H25B2))
            End If
        End Sub
    End Class
End Namespace
