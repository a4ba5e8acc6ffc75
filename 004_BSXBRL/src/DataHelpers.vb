''' <summary>
''' Small data helpers the forms call bare: tables of a DataSet, selected rows and views, a cell's
''' text, a command's parameters in the form the remote server reads, and text clean-up.
''' </summary>
Public Module DataHelpers
    Public Const LOGICAL_AND As String = " AND "

    Public Function GetTable(ByVal ds As DataSet, ByVal name As String) As DataTable
        Return ds.Tables(name)
    End Function
    Public Function GetDsTable(ByVal ds As DataSet, ByVal name As String) As DataTable
        Return ds.Tables(name)
    End Function
    Public Function GetDsChildTable(ByVal ds As DataSet) As DataSet
        Return ds
    End Function
    Public Function GetDataView(ByVal dt As DataTable) As DataView
        Return New DataView(dt)
    End Function
    Public NotInheritable Class General_Class
        Public Shared Function selectDataRows(ByVal dt As DataTable, ByVal filter As String, ByVal sort As String) As DataRow()
            Return dt.Select(filter, sort)
        End Function
    End Class
    Public NotInheritable Class GeneralFunction
        Public Shared Function CreateHashTable() As Hashtable
            Return New Hashtable()
        End Function
    End Class
    Public NotInheritable Class Global_Base
        Public Shared Function get_String(ByVal value As Object) As String
            Return Convert.ToString(value)
        End Function
        ''' <summary>The value, or the default when it is Nothing or DBNull.</summary>
        Public Shared Function EmptyUncheck(ByVal value As Object, ByVal [default] As Object) As Object
            If value Is Nothing OrElse IsDBNull(value) Then Return [default]
            Return value
        End Function
        Public Shared Sub MsgBoxError(ByVal ex As Exception)
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Sub
    End Class
    Public NotInheritable Class LabelAlignmentHelper
        Public Shared Sub SetTextAlign(ByVal label As Label, ByVal align As ContentAlignment)
            label.TextAlign = align
        End Sub
    End Class
    ''' <summary>The two years of an import, as the Year1_Year2 column numbers them.</summary>
    Public Enum ImportYear
        Year1 = 1
        Year2 = 2
    End Enum

    ' A command's parameters, serialized as RemoteServer.ExecuteNonQueryNew reads them.
    Public Function getParameter(ByVal cmd As Object) As Byte()
        Return SessionState.SerializeParameters(cmd)
    End Function
    Public Function GetParam(ByVal cmd As Object) As Byte()
        Return SessionState.SerializeParameters(cmd)
    End Function
    Public Function GetOleDBParameterValues(ByVal cmd As Object) As Byte()
        Return SessionState.SerializeParameters(cmd)
    End Function
    Public Function GetByteArray(ByVal cmd As Object) As Byte()
        Return SessionState.SerializeParameters(cmd)
    End Function
    Public Function GetLobParameter(ByVal cmd As Object) As Byte()
        Return SessionState.SerializeParameters(cmd)
    End Function
    Public Function Get_Byte_Code_OF_STRING(ByVal cmd As Object) As Byte()
        Return SessionState.SerializeParameters(cmd)
    End Function
    Public Function GetSqlCommand() As OleDbCommand
        Return New OleDbCommand()
    End Function
    Public Function GetDbCom(ByVal sql As String) As OleDbCommand
        Return New OleDbCommand(sql)
    End Function

    Public Function GetStringFromObject(ByVal value As Object) As String
        Return Convert.ToString(value)
    End Function
    Public Function GetTableColumn(ByVal value As Object) As String
        Return Convert.ToString(value)
    End Function
    Public Function GColVal(ByVal row As DataRow, ByVal column As String) As String
        Return Convert.ToString(row(column))
    End Function
    ''' <summary>An amount held as text ("1,234.50") as a number.</summary>
    Public Function GetAccountvalValue(ByVal value As String) As Double
        Return Val(Replace(value, ",", ""))
    End Function
    Public Function Get_InputValue(ByVal ctrl As Control) As String
        Return ctrl.Text
    End Function

    ''' <summary>Frm_CompanyMas.8.vb: a value the save already holds as text.</summary>
    Public Function Get_InputValue(ByVal value As String) As String
        Return value
    End Function
    Public Function GetWebCombo(ByVal combo As Control) As String
        Return combo.Text
    End Function
    ''' <summary>The combo's items, one a line.</summary>
    Public Function GetListedOptions(ByVal combo As Object) As String
        Dim lines As New List(Of String)
        For Each item As Object In combo.Items
            lines.Add(Convert.ToString(item))
        Next
        Return String.Join(vbCrLf, lines)
    End Function
    Public Function GetFileNameFromPath(ByVal path As String) As String
        Return IO.Path.GetFileName(path)
    End Function
    Public Function GlVal(ByVal text As String) As Double
        Return Val(text)
    End Function
    ''' <summary>Position (1-based) of find in text; 0 when absent.</summary>
    Public Function GStrLn(ByVal text As String, ByVal find As String) As Integer
        Return InStr(text, find)
    End Function
    ''' <summary>Only the letters and digits of the text.</summary>
    Public Function GetCleanStringNUM(ByVal text As String) As String
        Return New String(Convert.ToString(text).Where(Function(c) Char.IsLetterOrDigit(c)).ToArray())
    End Function
    ''' <summary>A voucher amount box counts when it holds an amount.</summary>
    Public Function IsDebit(ByVal box As Control) As Boolean
        Return box IsNot Nothing AndAlso Trim(box.Text) <> ""
    End Function
    Public Function IsFrmLoaded(ByVal frm As Form) As Boolean
        Return frm IsNot Nothing AndAlso Application.OpenForms.Cast(Of Form)().Contains(frm)
    End Function
    Public Function IsMDIChildFrmLoaded(ByVal frm As Form) As Boolean
        Return frm.IsMdiChild AndAlso IsFrmLoaded(frm)
    End Function
    Public Sub KillAllProcesses(ByVal proc As Process)
        If Not proc.HasExited Then proc.Kill()
    End Sub
    ''' <summary>A cell's place in row-major order.</summary>
    Public Function GetCellIndex(ByVal cell As unvell.ReoGrid.Cell) As Long
        Return CLng(cell.Row) * 16384 + cell.Column
    End Function
    ''' <summary>The table around the first cell or row whose text holds the label (an HTML result page).</summary>
    Public Function GetTR_WithBalue(ByVal doc As HtmlAgilityPack.HtmlDocument, ByVal label As String) As HtmlAgilityPack.HtmlNode
        For Each node As HtmlAgilityPack.HtmlNode In doc.DocumentNode.Descendants("td").Concat(doc.DocumentNode.Descendants("th"))
            If node.InnerText.Contains(label) Then
                Dim table As HtmlAgilityPack.HtmlNode = node.Ancestors("table").FirstOrDefault()
                If table IsNot Nothing Then Return table
            End If
        Next
        Return Nothing
    End Function
End Module
