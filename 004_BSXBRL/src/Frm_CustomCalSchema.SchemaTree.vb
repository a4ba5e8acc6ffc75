' Rebuilds the calculation tree grid from a taxonomy DataTable, either one passed in or the form's
' own TaxonomyTable. PopulateTree first resets the empty schema table and the shared hashtables,
' then turns each root row picked by the Constants.EN filter into a top-level node and hands it to
' AddChildNodes to build its children. Whatever AddChildNodes leaves in _duplicateBuilder for a
' root is appended to the log file in the input directory. Afterwards the first root is expanded
' and the wait form is closed.
Imports System.IO

Partial Public Class Frm_CustomCalSchema
    Inherits System.Windows.Forms.Form

#Region " Private Members "
#End Region

    ''' <summary>
    ''' Replaces any earlier schema table with a new one that has twelve string columns and no rows.
    ''' The row counter goes back to the same fixed start on every rebuild, so numbering restarts
    ''' the same way each time.
    ''' </summary>
    Private Sub LoadSchemaTables()
        _rowCounter = 15022013
        _schemaTable = New DataTable
        Dim dc_SecID As DataColumn = _schemaTable.Columns.Add(Constants.SecID, GetType(String))
        Dim dc_Name As DataColumn = _schemaTable.Columns.Add(Constants.Name, GetType(String))
        Dim dc_ConceptExplainationText As DataColumn = _schemaTable.Columns.Add(Constants.Label_Name, GetType(String))
        Dim dc_LabelName As DataColumn = _schemaTable.Columns.Add(Constants.ConceptExplainationText, GetType(String))
        Dim dc_Type As DataColumn = _schemaTable.Columns.Add(Constants.Type, GetType(String))
        Dim dc_Tag As DataColumn = _schemaTable.Columns.Add(Constants.IsExtendedLink, GetType(String))
        Dim dc_IsExtended As DataColumn = _schemaTable.Columns.Add(Constants.LinkName, GetType(String))
        Dim dc_LinkdisplayName As DataColumn = _schemaTable.Columns.Add(Constants.LinkLabel, GetType(String))
        Dim dc_Weight As DataColumn = _schemaTable.Columns.Add(Constants.Weight, GetType(String))
        Dim dc_Order As DataColumn = _schemaTable.Columns.Add(Constants.Order, GetType(String))
        Dim dc_Arcrole As DataColumn = _schemaTable.Columns.Add(Constants.Arcrole, GetType(String))
        Dim dc_html As DataColumn = _schemaTable.Columns.Add(Constants.HTMLTAGS, GetType(String))
        _schemaTable.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Both branches run the same steps. The only difference is the source table: dt_data when it
    ''' is given, otherwise the TaxonomyTable in _dataSet.
    ''' </summary>
    Private Sub PopulateTree(Optional ByVal dt_data As DataTable = Nothing)
        If Not dt_data Is Nothing Then
            LoadSchemaTables()
            tgv_taxonomy.Nodes.Clear()
            _hashtable3 = New Hashtable
            _expandedNodes = New Hashtable
            ' Any exception while handling one root is swallowed by the Try below. A node already
            ' added for that root stays in the grid, and the loop goes on to the next root.
            For Each dr_arc As DataRow In dt_data.Select(Constants.EN)
                Try
                    Dim nde_Tree As AdvancedDataGridView.TreeGridNode
                    ' A new builder for each root keeps the logged text separate per root, so one
                    ' root's text is never written twice.
                    _duplicateBuilder = New Text.StringBuilder
                    tgv_taxonomy.Nodes.Add("")
                    ' Nodes.Add is given an empty string, so the new node is fetched as the last
                    ' one in the collection to get a reference to it.
                    nde_Tree = tgv_taxonomy.Nodes(tgv_taxonomy.Nodes.Count - 1)
                    nde_Tree.Tag = New ArrayList
                    ' Element 0 of the Tag list is the row's SecID, which is used as the key in
                    ' _expandedNodes.
                    nde_Tree.Tag.Add(dr_arc.Item(Constants.SecID))
                    nde_Tree.DefaultCellStyle.Font = New Font("Tahoma", 8)
                    Try
                        ' If the row cannot supply Element_Name, the name cell stays empty but the
                        ' node is still built.
                        nde_Tree.Cells(1).Value = dr_arc(Constants.Element_Name)
                    Catch ex As Exception
                    End Try
                    nde_Tree.ImageIndex = 0
                    ' Only the first root with a given SecID is recorded. This stops Hashtable.Add
                    ' from throwing on a duplicate key, which the outer Try would otherwise turn
                    ' into skipping the children.
                    If _expandedNodes.Item(CStr(nde_Tree.Tag(0))) Is Nothing Then
                        _expandedNodes.Add(CStr(nde_Tree.Tag(0)), _currentNodeName)
                    End If
                    ' Starts the recursion at depth 0, following calculation arcs from this root.
                    AddChildNodes(dr_arc, nde_Tree, dt_data, Constants.CalculationArc, 0)
                    If Trim(_duplicateBuilder.ToString) <> Constants.Blank Then
                        ' The True argument opens the log in append mode, so each root's text is
                        ' added after what earlier roots and earlier runs wrote.
                        Dim stw_Text1 As New StreamWriter((IO.Path.Combine(Common_Lib.WorkingDirectories.InputDirectory, Constants.FILELOG)), True)
                        stw_Text1.Write(_duplicateBuilder.ToString)
                        stw_Text1.Close()
                        stw_Text1.Dispose()
                    End If
                Catch ex As Exception
                End Try
            Next
            ' This line is outside the per-row Try, so the first root is expanded only when at
            ' least one root was added.
            If tgv_taxonomy.Nodes.Count > 0 Then
                tgv_taxonomy.Nodes.Item(0).Expand()
            End If
            Try
                ' Any exception from closing the wait form is ignored, so the tree stays usable.
                App.AppSettings.WaitForm.Close()
            Catch ex As Exception
            End Try
        Else
            LoadSchemaTables()
            tgv_taxonomy.Nodes.Clear()
            _hashtable3 = New Hashtable
            _expandedNodes = New Hashtable
            For Each dr_Rows As DataRow In _dataSet.Tables(Constants.TaxonomyTable).Select(Constants.EN)
                Try
                    Dim nde_Tree As AdvancedDataGridView.TreeGridNode
                    _duplicateBuilder = New Text.StringBuilder
                    tgv_taxonomy.Nodes.Add("")

                    nde_Tree = tgv_taxonomy.Nodes(tgv_taxonomy.Nodes.Count - 1)
                    nde_Tree.Tag = New ArrayList
                    nde_Tree.Tag.Add(dr_Rows.Item(Constants.SecID))
                    nde_Tree.DefaultCellStyle.Font = New Font("Tahoma", 8)
                    Try
                        nde_Tree.Cells(1).Value = dr_Rows(Constants.Element_Name)
                    Catch ex As Exception
                    End Try
                    nde_Tree.ImageIndex = 0
                    If _expandedNodes.Item(CStr(nde_Tree.Tag(0))) Is Nothing Then
                        _expandedNodes.Add(CStr(nde_Tree.Tag(0)), _currentNodeName)
                    End If
                    ' Passes the TaxonomyTable itself, so AddChildNodes looks up children in the
                    ' same table the roots came from.
                    AddChildNodes(dr_Rows, nde_Tree, _dataSet.Tables(Constants.TaxonomyTable), Constants.CalculationArc, 0)
                    If Trim(_duplicateBuilder.ToString) <> Constants.Blank Then
                        Dim stw_Text1 As New StreamWriter((IO.Path.Combine(Common_Lib.WorkingDirectories.InputDirectory, Constants.FILELOG)), True)
                        stw_Text1.Write(_duplicateBuilder.ToString)
                        stw_Text1.Close()
                        stw_Text1.Dispose()
                    End If
                Catch ex As Exception
                End Try
            Next
            If tgv_taxonomy.Nodes.Count > 0 Then
                tgv_taxonomy.Nodes.Item(0).Expand()
            End If
            Try
                App.AppSettings.WaitForm.Close()
            Catch ex As Exception
            End Try
        End If
    End Sub

End Class
