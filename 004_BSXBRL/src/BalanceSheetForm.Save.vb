Partial Public Class BalanceSheetForm
    ''' <summary>Leaves a tree's cell editing so a pending edit is in the node before the trees are read.</summary>
    Private Sub GridFocus(ByVal grid As AdvancedDataGridView.TreeGridView, ByVal focus As Boolean)
        If focus Then grid.Focus() Else grid.EndEdit()
    End Sub

    ''' <summary>The insert SaveandPost runs once a row: label, parent, type and value bound in that order;
    ''' the prefix is written with each row so the delete by prefix finds them again.</summary>
    Private Function QueryInsert(ByVal table As String, ByVal rowPrefix As String) As String
        Return "INSERT INTO " & table & " (" & ColLabel & ", " & ColParent & ", Type, " & ColValue & ", Prefix) VALUES (?, ?, ?, ?, '" & Replace(rowPrefix, "'", "''") & "')"
    End Function

    ''' <summary>The export's fund rows from the given row on; what they hold the code does not show, so none are written.</summary>
    Private Sub Function_Fund(ByVal row As Integer, ByVal sheet As Object)
    End Sub
End Class
