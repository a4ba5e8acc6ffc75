Imports System.IO

Partial Class frm_NewTagging1
    Inherits System.Windows.Forms.Form

    Friend WithEvents AccountTree As AdvancedDataGridView.TreeGridView
    ''' <summary>
    ''' Unlike the other controls this field is Public, so code outside the assembly can read or
    ''' replace it.
    ''' </summary>
    Public WithEvents WebTextBox1 As Microsoft.Web.WebUtil.WebTextBox

    ''' <summary>
    ''' Opening or closing a branch moves the rows below it, so the map from node id to row index
    ''' (_rowIdTable) is rebuilt after each.
    ''' </summary>
    Private Sub trv_Cal_NodeExpanded(ByVal sender As Object, ByVal e As AdvancedDataGridView.ExpandedEventArgs) Handles AccountTree.NodeExpanded
        MapNodeRows()
    End Sub

    Private Sub trv_Cal_NodeCollapsed(ByVal sender As Object, ByVal e As AdvancedDataGridView.CollapsedEventArgs) Handles AccountTree.NodeCollapsed
        MapNodeRows()
    End Sub

    Private Sub MapNodeRows()
        _rowIdTable = New Hashtable
        For Each r As DataGridViewRow In AccountTree.Rows
            Dim id As Double = Val(CStr(AccountTree.GetNodeForRow(r).Cells(AppHelpers.EnumLookup.GetInt(308796)).Value))
            If Not _rowIdTable.ContainsKey(id) Then _rowIdTable.Add(id, r.Index)
        Next
    End Sub

    ''' <summary>
    ''' Appends one line per call; the True argument keeps earlier content and creates the file when
    ''' it does not exist.
    ''' </summary>
    Private Sub WriteToFile(ByVal text As String)
        ' Any exception while opening or writing is caught and discarded, so a logging failure
        ' never reaches the caller and leaves no trace.
        Try
            Dim sw As StreamWriter = New StreamWriter(Application.StartupPath & "", True)
            sw.WriteLine(text)
            sw.Flush()
            sw.Close()
        Catch ex As Exception
        End Try
    End Sub
End Class
