''' <summary>The small readers Frm_Word.2 calls by bare name: a node's or cell's value, a hashtable entry,
''' a number, and rows of an "@table" of the export data set.</summary>
Partial Public Class Frm_Word
    Private Function dotVW(ByVal o As Object) As Object
        If TypeOf o Is AdvancedDataGridView.TreeGridNode Then Return CType(o, AdvancedDataGridView.TreeGridNode).Value
        If TypeOf o Is DataGridViewCell Then Return CType(o, DataGridViewCell).Value
        Return o
    End Function

    Private Function AsDataSet(ByVal o As Object) As DataSet
        Return CType(o, DataSet)
    End Function

    Private Function dotstg(ByVal table As Hashtable, ByVal key As Object) As String
        Return CStr(table(key))
    End Function

    Private Function dotdbl(ByVal o As Object) As Double
        Return Val(o)
    End Function

    ''' <summary>"select … from @table [where …]" over the data set's table: the matching rows.</summary>
    Private Function ref_dtbl(ByVal ds As DataSet, ByVal sql As String) As DataTable
        Dim m = System.Text.RegularExpressions.Regex.Match(sql, "from\s+@(\w+)(?:\s+where\s+(.*))?$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        Dim src As DataTable = ds.Tables(m.Groups(1).Value)
        Dim result As DataTable = src.Clone()
        For Each r As DataRow In src.Select(m.Groups(2).Value)
            result.ImportRow(r)
        Next
        Return result
    End Function

    Private Function row_dtbl(ByVal table As DataTable) As DataRowCollection
        Return table.Rows
    End Function

    Private Function rndo(ByVal row As DataRow, ByVal column As String) As Object
        Return row(column)
    End Function

    ''' <summary>The document number rpm_docuv holds for a node value.</summary>
    Private Function gnsi(ByVal avalue As Object) As DocNumber
        Dim rows = AppSettings.ExportData.Tables("rpm_docuv").Select("avalue='" & CStr(avalue).Replace("'", "''") & "'")
        Return New DocNumber With {.ItemValue = If(rows.Length > 0, Val(rows(0)("docno")), 0)}
    End Function

    Private Class DocNumber
        Public ItemValue As Double
    End Class

    Private Sub SetExcelActiveSheetName(ByVal sheet As AxOWC11.AxSpreadsheet, ByVal name As String)
        sheet.ActiveSheet.Name = name
    End Sub
End Class
