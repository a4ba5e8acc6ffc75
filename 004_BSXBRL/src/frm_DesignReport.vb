' Loads a spreadsheet the user picks and protects its active sheet, then fills reportDataSet from
' the remote server, reads the autofill settings and builds the tree from it. FillDataSet must run
' before getdata and BindTaxonomy_SB, because both read reportDataSet. Each later selection change
' in the sheet writes the current tree node's first cell into the selected cell and into a second
' cell AffectedColumns to its right.
Imports AxOWC11
Imports OWC11
Imports System.Data
Imports RemoteClass
Imports App

Public Class frm_DesignReport
    Dim reportDataSet As DataSet
    Dim RemtSrvr As New RemoteClass.RemoteServer
    ''' <summary>
    ''' These start from My.Settings, but getdata overwrites all four once the dataset is loaded.
    ''' </summary>
    Public AffectedRows As Integer = My.Settings.AfRw
    Public AffectedColumns As Integer = My.Settings.AfCl
    Public LabelCol As Integer = My.Settings.LabelCol
    Public LvlOfRounding As Integer = My.Settings.LvlOfRounding
    Public AutoFill As Boolean = My.Settings.AutoFill
    Private Sub FillDataSet()
        reportDataSet = RemtSrvr.GetExcelDataSetNew(AppSettings.ReportSubtitle, AppSettings.LastMessage)
    End Sub
    Private Sub BindTaxonomy_SB()
        Try
            tgv_Taxonomy.Nodes.Clear()
            ' Root nodes come from rows with PFC_MAP_ID 0, and each root's whole subtree is built
            ' before the next root is added.
            Dim dataRows() As DataRow = reportDataSet.Tables("Table").Select("PFC_MAP_ID=0")
            For Each row As DataRow In dataRows
                Try
                    Dim frN As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.Nodes.Add("")
                    Dim nd As New TreeNode
                    frN.Image = My.Resources.Form
                    frN.SetValues(row("FR_NAME"))
                    Try
                        ' The second column holds FR_ID; if setting it fails, the node is still
                        ' kept.
                        frN.Cells(1).Value = row("FR_ID")
                    Catch ex As Exception
                    End Try
                    BindTaxonomySubFolders_SB(frN)
                Catch ex As Exception
                End Try
            Next
            ' If there are no root rows, Nodes(0) throws and the outer Catch ends the method
            ' silently.
            Dim expd As Boolean = tgv_Taxonomy.Nodes(0).Expand()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub BindTaxonomySubFolders_SB(ByVal nR As AdvancedDataGridView.TreeGridNode)
        ' Children are rows whose PFR_MAP_ID equals the parent's first cell, which SetValues
        ' filled with FR_NAME.
        Dim dataRows() As DataRow = reportDataSet.Tables("Table").Select("PFR_MAP_ID=" & CStr(nR.Cells(0).Value))
        For Each row As DataRow In dataRows
            Try
                Dim frN As AdvancedDataGridView.TreeGridNode = nR.Nodes.Add("")
                Dim nd As New TreeNode
                frN.Image = My.Resources.Form
                frN.SetValues(row("FR_NAME"))
                Try
                    frN.Cells(1).Value = row("FR_ID")
                Catch ex As Exception
                End Try
                BindTaxonomySubFolders_SB(frN)
            Catch ex As Exception
            End Try
        Next
    End Sub
    Private Sub OpenReportOfExcel(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim ofl_Open As New OpenFileDialog
            Dim dlgr As DialogResult = ofl_Open.ShowDialog()
            ' Cancelling leaves FileName empty, so no sheet is loaded, but the dataset and tree
            ' are still built.
            If ofl_Open.FileName <> "" Then
                Spreadsheet.XMLURL = ofl_Open.FileName
                Spreadsheet.ActiveSheet.Protection.Enabled = True
            End If
            FillDataSet()
            getdata()
            BindTaxonomy_SB()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub tgv_Taxonomy_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tgv_Taxonomy.MouseDown
    End Sub
    Private Sub getdata()
        Dim drM As DataRow
        ' Only the first row of Table1 is read; if the table is empty this throws, and the load
        ' handler's Catch then skips BindTaxonomy_SB.
        drM = reportDataSet.Tables("Table1").Rows(0)
        AffectedColumns = Val(drM("AutoFillColumns"))
        AffectedRows = Val(drM("AutoFillRow"))
        LabelCol = Val(drM("LabelCol"))
        ' Values 1 or 7 give cInt with TabWidth 0, 8 gives cLng with 2, and 10 gives cWhole with
        ' 4; any other value leaves both settings unchanged.
        LvlOfRounding = AppSettings.ItemCount
        If Val(LvlOfRounding) = 1 Or Val(LvlOfRounding) = 7 Then
            AppSettings.IndentLevel = TYPES.cInt
            AppSettings.TabWidth = 0
        ElseIf Val(LvlOfRounding) = 8 Then
            AppSettings.IndentLevel = TYPES.cLng
            AppSettings.TabWidth = 2
        ElseIf Val(LvlOfRounding) = 9 Then
            AppSettings.IndentLevel = TYPES.cWhole
            AppSettings.TabWidth = 2
        ElseIf Val(LvlOfRounding) = 10 Then
            AppSettings.IndentLevel = TYPES.cWhole
            AppSettings.TabWidth = 4
        ElseIf Val(LvlOfRounding) = 11 Then
            AppSettings.IndentLevel = TYPES.cThousands
            AppSettings.TabWidth = 2
        ElseIf Val(LvlOfRounding) = 12 Then
            AppSettings.IndentLevel = TYPES.cThousands
            AppSettings.TabWidth = 4
        End If
    End Sub
    Private Sub AutoFill_Sheet(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Spreadsheet.SelectionChange
        ' Protection is lifted so the writes succeed, then restored. For example, with
        ' AffectedColumns 3 and the active cell in column 2, the value is also written to column 5
        ' of the same row.
        Spreadsheet.ActiveSheet.Protection.Enabled = False
        Spreadsheet.ActiveCell.Value = "" & tgv_Taxonomy.CurrentNode.Cells(0).Value & ""
        Spreadsheet.ActiveSheet.Cells(Spreadsheet.ActiveCell.Row, Val(Spreadsheet.ActiveCell.Column) + AffectedColumns).Value = "" & tgv_Taxonomy.CurrentNode.Cells(0).Value & ""
        Spreadsheet.ActiveSheet.Protection.Enabled = True
    End Sub
End Class
