' Builds and refreshes the form's taxonomy tree grid. Sendoption hands the form a table and a
' dataset from a caller. LoadTaxonomyTree rebuilds the 13-column working table through
' CreateTaxonomyTable and clears the tree and its two lookup hashtables. It then adds one root
' node for each base-table row whose colname(1) value is non-empty, and passes child building to
' PopulateNodes with a column chosen by the WebCombo1 text. For each row, a StringBuilder field
' collects text that may be appended to a file in the data path.
Imports System.IO
Imports System.Text

Partial Public Class Frm_Design
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripMenuItem21 As ToolStripMenuItem
    Friend WithEvents IndentingToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem22 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem23 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem24 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem25 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem26 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem27 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem28 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem29 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem30 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem31 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem32 As ToolStripMenuItem

    Dim _rowCounter As Integer
    Dim _dataTable As DataTable
    Dim _dataSet As DataSet
    Dim _elementNodes As Hashtable
    Dim _isFilling As Boolean
    Dim _conceptNodes As Hashtable
    Dim _consolidatedTable As DataTable
    Public _ds_Consol As DataSet
    ''' <summary>
    ''' Recreated for each root row in LoadTaxonomyTree and read after that row's PopulateNodes
    ''' call.
    ''' </summary>
    Dim _pathBuilder As StringBuilder

    ''' <summary>
    ''' Only stores the references and loads nothing, so later changes the caller makes to these
    ''' objects are visible to the form.
    ''' </summary>
    Public Sub Sendoption(ByVal TagData As DataTable, ByVal ds_Consol As DataSet)
        _consolidatedTable = TagData

        _ds_Consol = ds_Consol

    End Sub

    ''' <summary>
    ''' Replaces _dataTable with a fresh empty table on each call, dropping rows from any earlier
    ''' load; columns 1–4 and 12 are strings and the rest are integers, named through
    ''' objclscommon.gridcolumnname.
    ''' </summary>
    Private Sub CreateTaxonomyTable()


        _rowCounter = HyperLink1
        _dataTable = New DataTable
        Dim col1 As New DataColumn(objclscommon.gridcolumnname(1), GetType(String))
        Dim col2 As New DataColumn(objclscommon.gridcolumnname(2), GetType(String))
        Dim col3 As New DataColumn(objclscommon.gridcolumnname(3), GetType(String))
        Dim col4 As New DataColumn(objclscommon.gridcolumnname(219188), GetType(String))
        Dim col5 As New DataColumn(objclscommon.gridcolumnname(135666), GetType(Integer))
        Dim col6 As New DataColumn(objclscommon.gridcolumnname(219197), GetType(Integer))
        Dim col7 As New DataColumn(objclscommon.gridcolumnname(28060), GetType(Integer))
        Dim col8 As New DataColumn(objclscommon.gridcolumnname(21113), GetType(Integer))
        Dim col9 As New DataColumn(objclscommon.gridcolumnname(81708), GetType(Integer))
        Dim col10 As New DataColumn(objclscommon.gridcolumnname(81691), GetType(Integer))
        Dim col11 As New DataColumn(objclscommon.gridcolumnname(36402), GetType(Integer))
        Dim col12 As New DataColumn(objclscommon.gridcolumnname(21383), GetType(String))
        Dim col13 As New DataColumn(objclscommon.gridcolumnname(27604), GetType(Integer))

        _dataTable.Columns.Add(col1)
        _dataTable.Columns.Add(col2)
        _dataTable.Columns.Add(col3)
        _dataTable.Columns.Add(col4)
        _dataTable.Columns.Add(col5)
        _dataTable.Columns.Add(col6)
        _dataTable.Columns.Add(col7)
        _dataTable.Columns.Add(col8)
        _dataTable.Columns.Add(col9)
        _dataTable.Columns.Add(col10)
        _dataTable.Columns.Add(col11)
        _dataTable.Columns.Add(col12)
        _dataTable.Columns.Add(col13)

        _dataTable.AcceptChanges()

    End Sub

    Private Sub LoadTaxonomyTree()


        ' The working table is rebuilt and both hashtables are reset, so no nodes from a previous
        ' load are kept.
        CreateTaxonomyTable()
        tgv_Taxonomy.Nodes.Clear()

        _conceptNodes = New Hashtable
        _elementNodes = New Hashtable

        debug_print("Inside Fill_Form_Grid", 0, 3)

        Dim drow As DataRow()
        ' Keeps only rows whose colname(1) value is not an empty string; rows holding DBNull there
        ' are also excluded, because a comparison with null is not true in a DataTable.Select
        ' filter.
        drow = _dataSet.Tables(TableName_Base).Select(colname(1) & "<>''")

        For ic As Integer = 0 To drow.Length - 1


            Dim dr As DataRow
            dr = drow(ic)

            ' Any exception for a row is swallowed, so that row is skipped, possibly with a partly
            ' built node, and the loop goes on to the next one.
            Try



                _pathBuilder = New System.Text.StringBuilder

                Dim ytn As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.Nodes.Add("")
                Dim tn As AdvancedDataGridView.TreeGridNode = ytn
                Dim xtn As TreeNode

                xtn = New TreeNode

                tn.DefaultCellStyle = New DataGridViewCellStyle()
                objclsCAL.setvalue(tn.Cells, dr(colname(1)))
                ' Adds an empty child under the new root before PopulateNodes runs.
                tn.Nodes.Add(New AdvancedDataGridView.TreeGridNode())

                ' A failure to set the second cell is ignored so the row still gets its children.
                Try
                    tn.Cells(colname(2)).Value = dr(colname(21130))
                Catch ex As Exception
                End Try


                tn.ImageIndex = 0

                ' Any text matching neither of the two named options falls through to the third
                ' column name.
                If WebCombo1.Text = colname(218516) Then

                    PopulateNodes(dr, tn, _dataSet.Tables(TableName_Base), colname(219258), 0)


                ElseIf WebCombo1.Text = colname(218543) Then
                    PopulateNodes(dr, tn, _dataSet.Tables(TableName_Base), colname(219287), 0)
                Else

                    PopulateNodes(dr, tn, _dataSet.Tables(TableName_Base), colname(219316), 0)

                End If


                ' When the collected text maps to anything other than "enable", it is appended as
                ' one line to form_tag.txt, which is opened in append mode and closed again for
                ' each row.
                If objclsCAL.getvalue(_pathBuilder.ToString) <> "enable" Then

                    Dim sw As StreamWriter
                    sw = New StreamWriter(objclsPath.getdatapath & "\form_tag.txt", True)
                    sw.WriteLine(_pathBuilder.ToString)
                    sw.Flush()
                    sw.Close()

                End If
            Catch ex As Exception

            End Try
        Next


        debug_print("End    Fill_Form_Grid", 0, 3)
        ' Only the first root is expanded; DoEvents processes pending window messages before the
        ' combo is reset to its first entry.
        If tgv_Taxonomy.Nodes.Count > 0 Then tgv_Taxonomy.Nodes(0).Expand()
        Application.DoEvents()

        WebCombo1.SelectedIndex = 0

    End Sub


End Class
