' The report library this form's sheet-101 save and fill (SaveAssetRecords, FillExcelSheet) call through ctrl,
' Entity and res, written from those calls. The report queries and filters (MyRep), the location-type list
' (mRs101), the type codes and ArfArray's rows are not part of the source: they stay empty ("" or 0).
Imports System.Text

Partial Public Class Frm_TangibleAsstets
    Inherits System.Windows.Forms.Form

    Private ArfArray(-1, -1) As Object

    Private NotInheritable Class Entity
        Public Enum ekhtesasTypes
            HayatAsasi
            HayatMali
        End Enum
        Public Shared Function Ds() As DataSet
            Return New DataSet
        End Function
    End Class

    ''' <summary>The connection the server calls use, and the status text they leave.</summary>
    Private NotInheritable Class res
        Public Shared ErrMsg As String = ""
        Public Shared Property ConStr As String
            Get
                Return App.AppSettings.Connection
            End Get
            Set(ByVal value As String)
                App.AppSettings.Connection = value
            End Set
        End Property
    End Class

    Private NotInheritable Class ctrl
        Public Const DT_101D As String = "DT_101D"

        Public Shared Function mRs101(ByVal index As Integer) As String
            Return ""
        End Function

        Public NotInheritable Class MyRep
            Public Shared Function Sheet101(ByVal rowIndex As Object, ByVal reportName As String) As String
                Return ""
            End Function
            Public Shared Function Sheet101_SARGHOFLI_NEW_101D(ByVal rowIndex As Object, ByVal reportName As String, ByVal type As Integer) As String
                Return ""
            End Function
            Public Shared Function Filter_101(ByVal sheet As Integer, ByVal rowIndex As Object, ByVal type As Integer) As String
                Return ""
            End Function
        End Class

        Public NotInheritable Class oRead
            ''' <summary>
            ''' The rows of table field (when the set holds a table of that name) that pass filter; otherwise the
            ''' values of column field in the rows of table number Row that pass it.
            ''' </summary>
            Public Shared Function RS(ByVal dtb As DataSet, ByVal Row As Integer, ByVal field As String, ByVal filter As String) As Object
                If dtb.Tables.Contains(field) Then Return dtb.Tables(field).Select(filter)
                Return RS_SINGLE(dtb, dtb.Tables(Row).TableName, filter, field).ToArray()
            End Function

            Public Shared Function RS_SINGLE(ByVal dtb As DataSet, ByVal filter As String, ByVal field As String) As ArrayList
                Return RS_SINGLE(dtb, dtb.Tables(0).TableName, filter, field)
            End Function

            ''' <summary>The values of column field in the rows of the named table that pass filter.</summary>
            Public Shared Function RS_SINGLE(ByVal dtb As DataSet, ByVal table As String, ByVal filter As String, ByVal field As String) As ArrayList
                Dim values As New ArrayList
                For Each dr As DataRow In dtb.Tables(table).Select(filter)
                    values.Add(dr(field))
                Next
                Return values
            End Function
        End Class

        Public NotInheritable Class oconv
            ''' <summary>Persian and Arabic-Indic digits turned into 0-9; other characters kept.</summary>
            Public Shared Function GToEnNumber(ByVal text As String) As String
                Dim sb As New StringBuilder(text)
                For i As Integer = 0 To sb.Length - 1
                    Dim c As Integer = AscW(sb(i))
                    If c >= &H6F0 AndAlso c <= &H6F9 Then sb(i) = ChrW(48 + c - &H6F0)
                    If c >= &H660 AndAlso c <= &H669 Then sb(i) = ChrW(48 + c - &H660)
                Next
                Return sb.ToString()
            End Function

            Public Shared Function IsTrue(ByVal value As Object) As Boolean
                Return CBool(value)
            End Function

            ''' <summary>The value, or fallback when it is Nothing, DBNull or "".</summary>
            Public Shared Function IsTrue(ByVal value As Object, ByVal fallback As Object) As Object
                If value Is Nothing OrElse IsDBNull(value) OrElse CStr(value) = "" Then Return fallback
                Return value
            End Function

            ''' <summary>The value, or 0 when it is Nothing, DBNull or the empty mark.</summary>
            Public Shared Function ConNullRowToZero(ByVal value As Object, ByVal empty As String) As Object
                If value Is Nothing OrElse IsDBNull(value) OrElse CStr(value) = empty Then Return 0
                Return value
            End Function
        End Class

        Public NotInheritable Class FRG
            ''' <summary>The sheet row of the n-th entry.</summary>
            Public Shared Function ED(ByVal n As Integer) As Integer
                Return n
            End Function
        End Class

        Public NotInheritable Class Excel
            ''' <summary>The cell in that row of the column whose heading (row 1) is name; Nothing when none is.</summary>
            Public Shared Function Range(ByVal sheet As AxOWC11.AxSpreadsheet, ByVal name As String, ByVal row As Integer) As OWC11.Range
                For col As Integer = 1 To sheet.ActiveSheet.UsedRange.Columns.Count
                    If CStr(sheet.ActiveSheet.Cells(1, col).Value) = name Then Return sheet.ActiveSheet.Cells(row, col)
                Next
                Return Nothing
            End Function

            Public Shared Sub XlSetPosition(ByVal cell As OWC11.Range, ByVal value As Object)
                If cell IsNot Nothing Then cell.Value = value
            End Sub

            Public Shared Sub RangeHide(ByVal sheet As AxOWC11.AxSpreadsheet, ByVal address As String, ByVal hide As Boolean)
                sheet.ActiveSheet.Range(address).ColumnWidth = If(hide, 0, 8.43)
            End Sub
        End Class
    End Class
End Class
