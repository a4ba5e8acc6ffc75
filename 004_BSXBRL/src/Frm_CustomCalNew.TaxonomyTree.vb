' Builds the taxonomy tree grid from rows whose clm_Lvl is 'Lvl0', taken from a passed DataTable
' or from the first table of _voucherDataSet. BuildTaxonomyTree first calls CreateTaxonomyTable to
' reset the working table and _nodeSequence, then clears the grid and both lookup hashtables. It
' adds one root node per Lvl0 row and hands each root to AddTaxonomyRow to fill in the rest. Each
' root gets a fresh _logBuffer, and any text left in it is appended to syslog.txt; once all rows
' are added, the first root is expanded.
Imports System.IO
Imports System.Text

Partial Public Class Frm_CustomCalNew
    Inherits System.Windows.Forms.Form

    Friend WithEvents grd_Cal As GenericDataGridView.GenericDataGridView

    Private Sub CreateTaxonomyTable()
        ' _nodeSequence restarts at 7 on every rebuild, so its value does not carry over from an
        ' earlier build.
        _nodeSequence = 7

        ' A new table replaces the old one on each call; of its twelve columns, the first four and
        ' clm_Extra2 are Int32 and the other seven are Boolean.
        _taxonomyTable = New DataTable
        Dim dc As DataColumn = _taxonomyTable.Columns.Add("clm_Nme", Type.GetType("System.Int32"))
        Dim dc1 As DataColumn = _taxonomyTable.Columns.Add("clm_Add", Type.GetType("System.Int32"))
        Dim dc8 As DataColumn = _taxonomyTable.Columns.Add("clm_Nme1", Type.GetType("System.Int32"))
        Dim dc2 As DataColumn = _taxonomyTable.Columns.Add("clm_LblName", Type.GetType("System.Int32"))
        Dim dc7 As DataColumn = _taxonomyTable.Columns.Add("clm_Val", Type.GetType("System.Boolean"))
        Dim dc9 As DataColumn = _taxonomyTable.Columns.Add("clm_Add1", Type.GetType("System.Boolean"))
        Dim dc3 As DataColumn = _taxonomyTable.Columns.Add("clm_Subtract", Type.GetType("System.Boolean"))
        Dim dc6 As DataColumn = _taxonomyTable.Columns.Add("clm_lNme", Type.GetType("System.Boolean"))
        Dim dc4 As DataColumn = _taxonomyTable.Columns.Add("clm_lblName1", Type.GetType("System.Boolean"))
        Dim dc5 As DataColumn = _taxonomyTable.Columns.Add("clm_type", Type.GetType("System.Boolean"))
        Dim dc10 As DataColumn = _taxonomyTable.Columns.Add("clm_Extra1", Type.GetType("System.Boolean"))
        Dim dc11 As DataColumn = _taxonomyTable.Columns.Add("clm_Extra2", Type.GetType("System.Int32"))
        _taxonomyTable.AcceptChanges()
    End Sub

    ''' <summary>
    ''' When dt is Nothing, the rows come from _voucherDataSet.Tables(0); otherwise both branches
    ''' run the same steps.
    ''' </summary>
    Private Sub BuildTaxonomyTree(Optional ByVal dt As DataTable = Nothing)
        Dim dtrr() As DataRow
        Dim i As Integer

        If dt IsNot Nothing Then
            ' Resetting both hashtables before adding nodes keeps codes from an earlier build out
            ' of the duplicate check below.
            CreateTaxonomyTable()
            tgv_taxonomy.Nodes.Clear()
            _parentNodePaths = New Hashtable
            _nodeIndexByCode = New Hashtable

            dtrr = dt.Select("clm_Lvl = 'Lvl0'")
            For i = 0 To dtrr.Length - 1
                Dim dr As DataRow = dtrr(i)

                ' Each row has its own Try, so an exception skips only that row; a node added
                ' before the failure stays in the grid.
                Try
                    ' The buffer is per root row, so the log write below holds only text produced
                    ' while this row was processed.
                    _logBuffer = New StringBuilder
                    tgv_taxonomy.Nodes.Add("")
                    Dim NM As AdvancedDataGridView.TreeGridNode
                    NM = tgv_taxonomy.Nodes(tgv_taxonomy.Nodes.Count - 1)
                    Dim sd As New System.Windows.Forms.TreeNode
                    ' Tag holds an ArrayList whose first item is the row's clm_Nme, used below as
                    ' the hashtable key.
                    NM.Tag = New ArrayList
                    NM.Tag.Add(dr.Item("clm_Nme"))
                    NM.Nodes.Add(New AdvancedDataGridView.TreeGridNode)
                    ' If clm_Type is missing or the cell rejects the value, the error is ignored
                    ' and column 5 keeps its default.
                    Try
                        NM.Cells(5).Value = dr.Item("clm_type")
                    Catch ex As Exception
                    End Try
                    NM.ImageIndex = 0
                    Dim ht As Hashtable
                    ht = _nodeIndexByCode
                    ' Indexing a Hashtable with an absent key returns Nothing, so only the first
                    ' occurrence of a code is stored; a later duplicate keeps the earlier
                    ' _lastParentKey value.
                    If ht(CStr(NM.Tag(0))) Is Nothing Then
                        _nodeIndexByCode.Add(CStr(NM.Tag(0)), _lastParentKey)
                    End If

                    ' AddTaxonomyRow receives the whole source table and the level column name,
                    ' starting at level 0.
                    Call AddTaxonomyRow(dr, NM, dt, "clm_Lvl", 0)

                    ' The log file is opened only when Clean leaves non-empty text; it is appended
                    ' to in the process's current directory, not overwritten.
                    If Clean(_logBuffer.ToString) <> "" Then
                        Dim FS As StreamWriter
                        FS = New StreamWriter(Environment.CurrentDirectory & "\syslog.txt", True)
                        Call FS.WriteLine(_logBuffer.ToString)
                        Call FS.Flush()
                        Call FS.Close()
                    End If

                Catch ex As Exception
                End Try
            Next

            Dim Flg As Boolean
            ' With no 'Lvl0' rows there is no Nodes(0), so no node is expanded.
            If tgv_taxonomy.Nodes.Count > 0 Then Flg = tgv_taxonomy.Nodes(0).Expand
            Try
                ' Errors from closing WaitForm are ignored, so the build still completes if it
                ' cannot be closed.
                WaitForm.Close()
            Catch ex As Exception
            End Try
        Else

            CreateTaxonomyTable()
            tgv_taxonomy.Nodes.Clear()
            _parentNodePaths = New Hashtable
            _nodeIndexByCode = New Hashtable

            ' Same steps as the dt branch, but the first table of _voucherDataSet is both filtered
            ' here and passed to AddTaxonomyRow.
            dtrr = _voucherDataSet.Tables(0).[Select]("clm_Lvl = 'Lvl0'")
            For i = 0 To dtrr.Length - 1
                Dim dr As DataRow = dtrr(i)

                Try

                    _logBuffer = New StringBuilder

                    tgv_taxonomy.Nodes.Add("")
                    Dim NM As AdvancedDataGridView.TreeGridNode
                    NM = tgv_taxonomy.Nodes(tgv_taxonomy.Nodes.Count - 1)
                    Dim sd As New System.Windows.Forms.TreeNode
                    NM.Tag = New ArrayList
                    NM.Tag.Add(dr.Item("clm_Nme"))
                    NM.Nodes.Add(New AdvancedDataGridView.TreeGridNode)
                    Try
                        NM.Cells(5).Value = dr.Item("clm_type")
                    Catch ex As Exception
                    End Try
                    NM.ImageIndex = 0
                    Dim ht As Hashtable
                    ht = _nodeIndexByCode
                    If ht(CStr(NM.Tag(0))) Is Nothing Then
                        _nodeIndexByCode.Add(CStr(NM.Tag(0)), _lastParentKey)
                    End If

                    Call AddTaxonomyRow(dr, NM, _voucherDataSet.Tables(0), "clm_Lvl", 0)

                    If Clean(_logBuffer.ToString) <> "" Then
                        Dim FS As StreamWriter
                        FS = New StreamWriter(Environment.CurrentDirectory & "\syslog.txt", True)
                        Call FS.WriteLine(_logBuffer.ToString)
                        Call FS.Flush()
                        Call FS.Close()
                    End If

                Catch ex As Exception
                End Try

            Next
            Dim Flg As Boolean
            If tgv_taxonomy.Nodes.Count > 0 Then Flg = tgv_taxonomy.Nodes(0).Expand
            Try
                WaitForm.Close()
            Catch ex As Exception
            End Try
        End If
    End Sub

End Class
