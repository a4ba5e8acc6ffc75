Namespace Global.App
    ''' <summary>Data set steps the Word screen runs on the export data after it swaps a table.</summary>
    Public NotInheritable Class CoreData
        ''' <summary>Turns the whole-number columns the server hands back as Int64 or Decimal into Int32 columns.</summary>
        Public Shared Sub ChangeDTToInt(ByVal ds As DataSet)
            For Each t As DataTable In ds.Tables
                For Each c As DataColumn In t.Columns.Cast(Of DataColumn).ToList()
                    If c.DataType IsNot GetType(Long) AndAlso c.DataType IsNot GetType(Decimal) Then Continue For
                    If t.Rows.Cast(Of DataRow).Any(Function(r) Not IsDBNull(r(c)) AndAlso (CDec(r(c)) <> Decimal.Truncate(CDec(r(c))) OrElse Math.Abs(CDec(r(c))) > Integer.MaxValue)) Then Continue For
                    Dim n As New DataColumn(c.ColumnName & "_int", GetType(Integer))
                    t.Columns.Add(n)
                    For Each r As DataRow In t.Rows
                        If Not IsDBNull(r(c)) Then r(n) = CInt(r(c))
                    Next
                    Dim ordinal As Integer = c.Ordinal
                    t.Columns.Remove(c)
                    n.ColumnName = c.ColumnName
                    n.SetOrdinal(ordinal)
                Next
            Next
        End Sub
    End Class
End Namespace
