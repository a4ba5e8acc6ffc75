' Checks workbook columns and element names against in-memory DataSets, and finds the rows of
' known header names in the current sheet. The two Has functions build DataTable.Select filter
' strings by joining text together. Each reports whether at least one row matches, and neither
' changes any table. ResolveColumnIndexes first stores the sheet from CommFun.GetSheet in the
' _columnHeaders field. It then asks CommFun.FindRowNo for the row of each header name in that
' sheet.
Imports System.Windows.Forms
Imports System.Data.OleDb
Partial Public Class Frm_Excel
    Inherits System.Windows.Forms.Form

#Region "Workbook Element"

    ''' <summary>
    ''' Looks in the template's TN.MNElement table for a row whose TC.XPath column equals the text
    ''' CommFun.ConvertColumntext returns for pCol.
    ''' </summary>
    Private Function HasMatchingRecord(ByVal pName As String, ByVal pCol As Integer) As Boolean
        ' Select returns an empty array when no row matches, so Length > 0 means at least one
        ' match. The column text is compared as a quoted string literal.
        If ds_Template.Tables(TN.MNElement).Select(TC.XPath & "='" & CommFun.ConvertColumntext(pCol) & "'").Length > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Checks the master element table for a tag id equal to pElement, limited to the current
    ''' taxonomy.
    ''' </summary>
    Private Function HasRecordForName(ByVal pElement As String) As Boolean
        ' Trim strips surrounding spaces before the compare. Val turns TaxonomyFK into a number,
        ' so the taxonomy test is numeric and unquoted. For example, element " Assets " with
        ' TaxonomyFK "7" gives a filter on 'Assets' and 7.
        If ds_Master.Tables(TN.ElementMst).Select(TC.pk_ElementTagID & "='" & Trim(pElement) & "'" & " and " & TC.fk_Taxonomy & "=" & Val(TaxonomyFK)).Length > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub ResolveColumnIndexes()
        ' The sheet is kept in a form field so that other members can read it after this call.
        ' Every lookup below searches this same sheet.
        _columnHeaders = CommFun.GetSheet
        ' Each call finds the row where the given header text appears. The results stay in local
        ' variables of this Sub.
        Dim RowInstance As Integer = CommFun.FindRowNo(_columnHeaders, TC.Instance)
        Dim RowContext As Integer = CommFun.FindRowNo(_columnHeaders, TC.Context)
        Dim RowScenario As Integer = CommFun.FindRowNo(_columnHeaders, TC.Scenario)
        Dim RowElementId As Integer = CommFun.FindRowNo(_columnHeaders, TC.ElementId)
        Dim RowElementValue As Integer = CommFun.FindRowNo(_columnHeaders, TC.ElementValue)
        Dim RowElementNameSpace As Integer = CommFun.FindRowNo(_columnHeaders, TC.ElementNameSpace)
        Dim RowAssociation As Integer = CommFun.FindRowNo(_columnHeaders, TC.Association)
        Dim RowUnit As Integer = CommFun.FindRowNo(_columnHeaders, TC.Unit)
        Dim RowOptional As Integer = CommFun.FindRowNo(_columnHeaders, TC.Optional)
        Dim RowElementType As Integer = CommFun.FindRowNo(_columnHeaders, TC.ElementType)
        Dim RowRowId As Integer = CommFun.FindRowNo(_columnHeaders, TC.RowId)
        Dim RowPeriod As Integer = CommFun.FindRowNo(_columnHeaders, TC.Period)
        Dim RowPeriodType As Integer = CommFun.FindRowNo(_columnHeaders, TC.PeriodType)
        Dim RowEntity As Integer = CommFun.FindRowNo(_columnHeaders, TC.Entity)
        Dim RowDecimals As Integer = CommFun.FindRowNo(_columnHeaders, TC.Decimals)
        Dim RowDimensionAxisName As Integer = CommFun.FindRowNo(_columnHeaders, TC.DimensionAxisName)
        Dim RowDimensionMember As Integer = CommFun.FindRowNo(_columnHeaders, TC.DimensionMember)
        Dim RowColumn18 As Integer = CommFun.FindRowNo(_columnHeaders, "")
        Dim RowColumn19 As Integer = CommFun.FindRowNo(_columnHeaders, "")
        Dim RowColumn20 As Integer = CommFun.FindRowNo(_columnHeaders, "")
        Dim RowColumn21 As Integer = CommFun.FindRowNo(_columnHeaders, "")
        Dim RowColumn22 As Integer = CommFun.FindRowNo(_columnHeaders, "")
        Dim RowColumn23 As Integer = CommFun.FindRowNo(_columnHeaders, "")
        Dim RowColumn24 As Integer = CommFun.FindRowNo(_columnHeaders, "")
        Dim RowColumn25 As Integer = CommFun.FindRowNo(_columnHeaders, "")
        Dim RowColumn26 As Integer = CommFun.FindRowNo(_columnHeaders, "")
        Dim RowColumn27 As Integer = CommFun.FindRowNo(_columnHeaders, "")
        Dim RowColumn28 As Integer = CommFun.FindRowNo(_columnHeaders, "")
        Dim RowColumn29 As Integer = CommFun.FindRowNo(_columnHeaders, "")
        Dim RowColumn30 As Integer = CommFun.FindRowNo(_columnHeaders, "")
        Dim RowColumn31 As Integer = CommFun.FindRowNo(_columnHeaders, "")
        Dim RowColumn32 As Integer = CommFun.FindRowNo(_columnHeaders, "")
        Dim RowColumn33 As Integer = CommFun.FindRowNo(_columnHeaders, "")
        Dim RowColumn34 As Integer = CommFun.FindRowNo(_columnHeaders, "")
    End Sub

#End Region

#Region "Upload Data"

#End Region

End Class
