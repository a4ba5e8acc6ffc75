' Validates the form's current, previous and other-period date pickers, seeds those pickers with
' default dates, and rebuilds the taxonomy tree grid from ModelDataSet. ValidateDates runs one
' ordered ElseIf chain: it reports only the first rule that fails, focuses that picker and returns
' False. Both tree loaders first call BuildDataTables, then reset the shared _itemIndexes,
' _conceptIndexes and _isExpanded. They add one root node per selected row and hand the children
' to PopulateTreeNodes or PopulateNodes; the _xmlBuilder text each row leaves behind is appended
' to a file under the startup path. CheckNodeChain and IsNodeMarked look up a row by numeric id
' and test one column's normalized text for a marker. Option Compare Text makes the string = and
' <> tests here case-insensitive, but String.Contains stays ordinal.
Option Compare Text

Imports AdvancedDataGridView
Imports System.IO
Imports System.Text
Imports App
Imports WebControlCS.UtilHelper

Partial Public Class frm_GenerateXml2015
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each rule is checked only if every earlier rule passed, so reordering branches changes which
    ''' message the user sees. Current-period rules always run. The previous and other-period rules
    ''' run only when YearOfOperationCheckBox is unchecked. A picker whose Checked is False counts
    ''' as no date entered, even though its Value still holds a date.
    ''' </summary>
    Private Function ValidateDates() As Boolean
        If Not dte_CStart.Checked Then
            Dim DialogResult = MessageBox.Show(BSValidateFactHtmlStrucNonNumContext)
            dte_CStart.Focus()
            Return False

        ElseIf CDbl(DateToNumber(dte_CStart.Value)) >= CDbl(CDbl(XBRL.MaxYearAllowed_New) & ManifestDataHolder.GetString2(613935)) Then
            Dim DialogResult = MessageBox.Show("The year can not be more than " & XBRL.MaxYearAllowed_New)
            dte_CStart.Focus()
            Return False


        ElseIf Not dte_CEnd.Checked Then '' check whether end date is selected
            Dim DialogResult = MessageBox.Show("End date of current year can not be null.")
            dte_CEnd.Focus()

            Return False


        ElseIf dte_CMeetng.Checked = False And TextNormalizer.Normalize(NatureOfReport) <> TextNormalizer.NormalizeKey(BNatureOfReportPrelimSLValue) Then
            Dim DialogResult = MessageBox.Show("Meeting date is required for Prelim Report.")
            dte_CMeetng.Focus()

            Return False


        ElseIf dte_CClosureStart.Checked = False And dte_CClosureEnd.Checked = True Then
            Dim DialogResult = MessageBox.Show("Closure Document For Members : " & BsDateLableFrom & " Date is required.")
            dte_CClosureStart.Focus()

            Return False


        ElseIf dte_CClosureEnd.Checked = False And dte_CClosureStart.Checked = True Then

            Dim DialogResult = MessageBox.Show("Closure Document For Members : " & BsDateLableTo & " is required.")
            dte_CClosureEnd.Focus()

            Return False


        ElseIf DateToNumber(dte_CClosureStart.Value) < DateToNumber(dte_CMeetng.Value) And (dte_CClosureEnd.Checked = True Or dte_CClosureStart.Checked = True) And dte_CMeetng.Checked = True Then
            Dim DialogResult = MessageBox.Show("Closure Document For Members : " & BsDateLableFrom & " Date can not be less than Meeting date.", BSValidateReportCaption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            dte_CClosureStart.Focus()

            Return False


        ElseIf DateToNumber(dte_CClosureEnd.Value) < DateToNumber(dte_CClosureStart.Value) And (dte_CClosureEnd.Checked = True Or dte_CClosureStart.Checked = True) Then
            Dim DialogResult = MessageBox.Show("Closure Document For Members : " & BsDateLableTo & " Date can not be less than  : " & BsDateLableFrom, BSValidateReportCaption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            dte_CClosureEnd.Focus()

            Return False

        ElseIf DateToNumber(dte_CMeetng.Value) < DateToNumber(dte_CEnd.Value) And dte_CMeetng.Checked = True Then

            Dim DialogResult = MessageBox.Show("Meeting date should not be less than Current Year End Date.", BSValidateReportCaption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            dte_CMeetng.Focus()
            Return False


        ElseIf DateToNumber(dte_CEnd.Value) < DateToNumber(dte_CStart.Value) Then

            Dim DialogResult = MessageBox.Show("Closure Document For Members : " & BsDateLableTo & " Date can not be less than  : " & BsDateLableFrom, BSValidateReportCaption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            dte_CEnd.Focus()
            Return False

        ElseIf (DateToNumber(dte_CStart.Value) = DateToNumber(dte_PStart.Value)) Then

            Dim DialogResult = MessageBox.Show("Current & Previous year start date can not be same.", BSValidateReportCaption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            dte_CStart.Focus()
            Return False


        ElseIf (DateToNumber(dte_CEnd.Value) = DateToNumber(dte_PEnd.Value)) Then

            Dim DialogResult = MessageBox.Show("Current & Previous year start date can not be same.", BSValidateReportCaption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            dte_CEnd.Focus()
            Return False

        ElseIf YearOfOperationCheckBox.Checked = False Then

            If Not dte_PStart.Checked Then
                Dim DialogResult = MessageBox.Show(BSValidateFactHtmlStrucNonNumContext)
                dte_PStart.Focus()
                Return False

            ElseIf Not dte_PEnd.Checked Then '' check whether to date is selected
                Dim DialogResult = MessageBox.Show("End date of current year can not be null.")
                dte_PEnd.Focus()

                Return False


            ElseIf DateToNumber(dte_PEnd.Value) < DateToNumber(dte_PStart.Value) Then  ''check wheather from_date is less than to date
                Dim DialogResult = MessageBox.Show("Closure Document For Members : " & BsDateLableTo & " Date can not be less than  : " & BsDateLableFrom, BSValidateReportCaption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                dte_PEnd.Focus()
                Return False

            ElseIf dte_OStart.Checked And DateToNumber(dte_OEnd.Value) < DateToNumber(dte_OStart.Value) Then  ''check wheather from_date is less than to date
                Dim DialogResult = MessageBox.Show("Closure Document For Members : " & BsDateLableTo & " Date can not be less than  : " & BsDateLableFrom, BSValidateReportCaption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                dte_OEnd.Focus()
                Return False

            ElseIf DateToNumber(dte_PMeetng.Value) < DateToNumber(dte_PEnd.Value) And dte_PMeetng.Checked = True Then

                Dim DialogResult = MessageBox.Show("Meeting date should not be less than Current Year End Date.", BSValidateReportCaption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                dte_PMeetng.Focus()
                Return False


            ElseIf dte_OEnd.Checked And DateToNumber(dte_PStart.Value) <= DateToNumber(dte_OEnd.Value) Then

                Dim DialogResult = MessageBox.Show("Previous Year Start Date can not be less than Others Year End Date.", BSValidateReportCaption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                dte_OEnd.Focus()
                Return False


            ElseIf (DateToNumber(dte_CStart.Value) <= DateToNumber(dte_PEnd.Value) And dte_PMeetng.Checked = True) Then

                ' This fails when the current start does not fall after the previous end, but only
                ' if a previous meeting date is checked. Focus goes to the meeting picker.
                Dim DialogResult = MessageBox.Show("Current year start date can not be less than Previous Year Meeting Date .", BSValidateReportCaption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                dte_PMeetng.Focus()
                Return False

            Else
                ' Reached only when every current-period rule and every previous/other rule above
                ' has passed.
                Return True
            End If

        Else
            ' When YearOfOperationCheckBox is checked, passing the current-period rules alone is
            ' enough.
            Return True

        End If

    End Function

    ' change taxonomy tree value in XBRL format 
    ' load taxonomy tree from the model dataset
    Private Sub LoadTaxonomyTree()

        ' The tables must be rebuilt before any node is added, and the grid and both hashtables
        ' are reset, so nothing from an earlier load survives into this one.
        BuildDataTables()
        ''code start 24/08/2013
        '' For new taxonomy tree 12/08/2013

        tgv_Taxonomy.Nodes.Clear()
        _itemIndexes = New Hashtable
        _conceptIndexes = New Hashtable
        _isExpanded = False

        ' Each row this fixed filter expression returns from the ModelDataSet table becomes one
        ' top-level node. With no rows the loop does nothing, and only the expand step below is
        ' attempted.
        Dim drc_all As DataRow() = ModelDataSet.Tables(ManifestDataHolder.GetString2(26277)).[Select](ManifestDataHolder.GetString2(26001))


        For Each it_al As DataRow In drc_all
            ' Any exception for one row is swallowed and the loop moves on. A node already added
            ' for that row stays in the grid, partly filled.
            Try
                ' A fresh builder per row means each append to the output file holds only this
                ' root's text.
                _xmlBuilder = New Text.StringBuilder

                Dim addedNode As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.Nodes.Add("")

                Dim rootNode As AdvancedDataGridView.TreeGridNode = addedNode

                Dim treeNode As New TreeNode

                NodeTagSetter.SetTag(rootNode, ListFactory.CreateStyle())

                ' Late-bound call: it invokes the method, named by a looked-up string, on the
                ' root's cell collection and passes one column of the row.
                CallByName(NodeAccessor.GetCells(rootNode), ManifestDataHolder.GetString2(32923), CallType.Method, it_al(ManifestDataHolder.GetString2(26016)))

                ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(rootNode), NodeStyleColorProvider.CreateDefault())
                Try
                    ' A failure here, for example a missing column or cell, is ignored so the root
                    ' still gets its image, index entry and children.
                    rootNode.Cells(2).Value = it_al(ManifestDataHolder.GetString2(21130))
                Catch ex As Exception
                End Try


                rootNode.ImageIndex = 0


                ' First occurrence wins. If the key read from the root's cells is already in
                ' _conceptIndexes nothing changes; otherwise that key is mapped to the current
                ' _filePrefix.
                If Not _conceptIndexes.Item(CStr(NodeAccessor.GetCells(rootNode)(ManifestKeyHolder.GetInt(573396)))) Is Nothing Then
                Else
                    _conceptIndexes.Item(CStr(NodeAccessor.GetCells(rootNode)(ManifestKeyHolder.GetInt(573408)))) = _filePrefix
                End If


                ' _xmlBuilder was freshly created and is not written to between its creation and
                ' this call, so any text checked next comes from this population step.
                PopulateTreeNodes(it_al, rootNode, ModelDataSet.Tables(ManifestDataHolder.GetString2(26277)), ManifestDataHolder.GetString2(219316), ManifestKeyHolder.GetInt(573412))

                ' Text is written only when it differs from the fixed string, compared
                ' case-insensitively. StreamWriter with append True creates the file if needed and
                ' otherwise adds to it, so the file grows across loads.
                If CStr(_xmlBuilder.ToString) <> ManifestDataHolder.GetString2(45514) Then
                    Dim path As String = Application.StartupPath & ManifestDataHolder.GetString2(367907)
                    Dim f_dis1 As IO.StreamWriter = New IO.StreamWriter(path, True)
                    f_dis1.WriteLine(_xmlBuilder.ToString)
                    f_dis1.Close()
                    f_dis1.Dispose()
                End If

            Catch ex As Exception
            End Try




        Next


        ''code end 24/08/2013


        ''code start 24/08/2013
        Try
            ' Expands the first root after all rows are processed. The Try covers the case where
            ' no node was added and Nodes(0) throws.
            _isExpanded = False

            Dim n As Boolean = tgv_Taxonomy.Nodes(0).Expand()


        Catch ex As Exception
        End Try

        ' Progress is ended and header/border settings applied whether or not any row loaded.
        SessionState.EndProgress()
        AppSettings.ShowHeaders = True
        AppSettings.ShowBorders = False

        ''code end 24/08/2013

    End Sub

    ' change taxonomy tree value in XBRL format 
    ' load taxonomy tree from the model dataset
    Private Sub LoadTaxonomyTreeAlt()
        ' Follows the same sequence as LoadTaxonomyTree but selects from a different ModelDataSet
        ' table and fills children through PopulateNodes with an empty string and 0.
        BuildDataTables()
        ''code start 24/08/2013
        '' For new taxonomy tree 12/08/2013

        tgv_Taxonomy.Nodes.Clear()
        _itemIndexes = New Hashtable
        _conceptIndexes = New Hashtable
        _isExpanded = False

        Dim drc_all As DataRow() = ModelDataSet.Tables(ManifestDataHolder.GetString2(20559)).[Select](ManifestDataHolder.GetString2(26001))


        For Each it_al As DataRow In drc_all
            Try
                _xmlBuilder = New Text.StringBuilder

                Dim nod_all As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.Nodes.Add("")

                ' All setup below is applied to the grid's first top-level node, Nodes.Item(0),
                ' and not to nod_all. With a single selected row these are the same node.
                Dim nod_child_all As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.Nodes.Item(0)

                Dim twTgDesc As New TreeNode


                NodeTagSetter.SetTag(nod_child_all, ListFactory.CreateStyle())
                CallByName(NodeAccessor.GetCells(nod_child_all), ManifestDataHolder.GetString2(32923), CallType.Method, it_al(ManifestDataHolder.GetString2(26016)))

                ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(nod_child_all), NodeStyleColorProvider.CreateDefault())
                Try
                    nod_child_all.Cells(2).Value = it_al(ManifestDataHolder.GetString2(21130))
                Catch ex As Exception
                End Try


                nod_child_all.ImageIndex = 0
                If Not _conceptIndexes.Item(CStr(NodeAccessor.GetCells(nod_child_all)(ManifestKeyHolder.GetInt(573504)))) Is Nothing Then
                Else
                    _conceptIndexes.Item(CStr(NodeAccessor.GetCells(nod_child_all)(ManifestKeyHolder.GetInt(573516)))) = _filePrefix
                End If

                ' The same table the rows were selected from is passed on, so PopulateNodes looks
                ' up children within it.
                Dim table_aa As DataTable = ModelDataSet.Tables(ManifestDataHolder.GetString2(20559))
                PopulateNodes(it_al, nod_child_all, table_aa, "", 0)

                ' Same rule as in LoadTaxonomyTree: only builder text that differs from the fixed
                ' string is appended to the startup-path file.
                If CStr(_xmlBuilder.ToString) <> ManifestDataHolder.GetString2(45514) Then
                    Dim path As String = Application.StartupPath & ManifestDataHolder.GetString2(367907)
                    Dim f_dis1 As IO.StreamWriter = New IO.StreamWriter(path, True)
                    f_dis1.WriteLine(_xmlBuilder.ToString)
                    f_dis1.Close()
                    f_dis1.Dispose()
                End If
            Catch ex As Exception
            End Try

        Next


        ''code end 24/08/2013


        ''code start 24/08/2013
        Try
            _isExpanded = False
            ' Throws and is ignored when the grid has no nodes.
            Dim n As Boolean = tgv_Taxonomy.Nodes(0).Expand()

        Catch ex As Exception
        End Try
        ' Runs after the loop whatever happened to individual rows.
        SessionState.EndProgress()
        AppSettings.ShowHeaders = True
        AppSettings.ShowBorders = False
        ''code end 24/08/2013

    End Sub

    ''' <summary>
    ''' Replaces dt_SaveData, _detailTable and dt_taxonomy with new empty tables, discarding any
    ''' rows they held. Column names and type names come from ManifestDataHolder lookups, and
    ''' Type.GetType resolves each type name. dt_SaveData and _detailTable share their first four
    ''' column keys. dt_taxonomy reuses several of the same keys.
    ''' </summary>
    Private Sub BuildDataTables()

        dt_SaveData = New DataTable


        Dim saveColumn1 As DataColumn = dt_SaveData.Columns.Add(ManifestDataHolder.GetString2(218258), System.Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim saveColumn2 As DataColumn = dt_SaveData.Columns.Add(ManifestDataHolder.GetString2(135666), System.Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim saveColumn3 As DataColumn = dt_SaveData.Columns.Add(ManifestDataHolder.GetString2(219197), System.Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim saveColumn4 As DataColumn = dt_SaveData.Columns.Add(ManifestDataHolder.GetString2(28060), System.Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim saveColumn5 As DataColumn = dt_SaveData.Columns.Add(ManifestDataHolder.GetString2(21383), System.Type.GetType(ManifestDataHolder.GetString2(76066)))
        Dim saveColumn6 As DataColumn = dt_SaveData.Columns.Add(ManifestDataHolder.GetString2(45848), System.Type.GetType(ManifestDataHolder.GetString2(76066)))
        ' The table has no rows yet, so this only marks the fresh schema as the unchanged
        ' baseline.
        TableChangesAccepter.AcceptChanges(dt_SaveData)

        _detailTable = New DataTable


        Dim detailColumn1 As DataColumn = _detailTable.Columns.Add(ManifestDataHolder.GetString2(218258), System.Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim detailColumn2 As DataColumn = _detailTable.Columns.Add(ManifestDataHolder.GetString2(135666), System.Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim detailColumn3 As DataColumn = _detailTable.Columns.Add(ManifestDataHolder.GetString2(219197), System.Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim detailColumn4 As DataColumn = _detailTable.Columns.Add(ManifestDataHolder.GetString2(28060), System.Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim detailColumn5 As DataColumn = _detailTable.Columns.Add(ManifestDataHolder.GetString2(45848), System.Type.GetType(ManifestDataHolder.GetString2(76066)))
        ' The row counter restarts at a configured value each time the tables are rebuilt, so
        ' numbering never continues from a previous load.
        _rowCounter = ManifestKeyHolder.GetInt(573188)

        ' dt_taxonomy 

        dt_taxonomy = New DataTable

        Dim taxonomyColumn1 As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(26016), System.Type.GetType(ManifestDataHolder.GetString2(76066)))
        Dim taxonomyColumn2 As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(219181), System.Type.GetType(ManifestDataHolder.GetString2(76066)))
        Dim taxonomyColumn3 As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(128536), System.Type.GetType(ManifestDataHolder.GetString2(76066)))
        Dim taxonomyColumn4 As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(219188), System.Type.GetType(ManifestDataHolder.GetString2(76066)))
        Dim taxonomyColumn5 As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(135666), System.Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim taxonomyColumn6 As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(219197), System.Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim taxonomyColumn7 As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(28060), System.Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim taxonomyColumn8 As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(21113), System.Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim taxonomyColumn9 As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(81708), System.Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim taxonomyColumn10 As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(81691), System.Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim taxonomyColumn11 As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(36402), System.Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim taxonomyColumn12 As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(21383), System.Type.GetType(ManifestDataHolder.GetString2(76066)))
        Dim taxonomyColumn13 As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(27604), System.Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim taxonomyColumn14 As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(615736), System.Type.GetType(ManifestDataHolder.GetString2(76066)))
        Dim taxonomyColumn15 As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(21098), System.Type.GetType(ManifestDataHolder.GetString2(76066)))
        Dim taxonomyColumn16 As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(19812), System.Type.GetType(ManifestDataHolder.GetString2(76066)))

        TableChangesAccepter.AcceptChanges(dt_taxonomy)


    End Sub
    ' Assign default value for date time picker
    Private Sub SetDefaultDates()
        ' Each year comes from an AppSettings string parsed to Double and then Integer; a
        ' non-numeric setting throws here. Previous and other-period years subtract constants from
        ' that base. Months and days are looked up values. Current start, previous start, previous
        ' end, other start, other end and previous meeting read DefaultNumberFormat. Current end,
        ' closure dates and current meeting read DefaultDateFormat.
        Me.dte_CStart.Value = New DateTime(CInt(CDbl(AppSettings.DefaultNumberFormat)), ManifestKeyHolder.GetInt(573192), ManifestKeyHolder.GetInt(573196))
        Me.dte_PStart.Value = New DateTime(CInt(CDbl(AppSettings.DefaultNumberFormat) - ManifestKeyHolder.GetConstant(573200)), ManifestKeyHolder.GetInt(573208), ManifestKeyHolder.GetInt(573212))
        Me.dte_OStart.Value = New DateTime(CInt(CDbl(AppSettings.DefaultNumberFormat) - ManifestKeyHolder.GetConstant(573216)), ManifestKeyHolder.GetInt(573224), ManifestKeyHolder.GetInt(573228))
        Me.dte_CEnd.Value = New DateTime(CInt(CDbl(AppSettings.DefaultDateFormat)), ManifestKeyHolder.GetInt(573232), ManifestKeyHolder.GetInt(573236))
        Me.dte_PEnd.Value = New DateTime(CInt(CDbl(AppSettings.DefaultNumberFormat)), ManifestKeyHolder.GetInt(573240), ManifestKeyHolder.GetInt(573244))
        Me.dte_OEnd.Value = New DateTime(CInt(CDbl(AppSettings.DefaultNumberFormat) - ManifestKeyHolder.GetConstant(573248)), ManifestKeyHolder.GetInt(573256), ManifestKeyHolder.GetInt(573260))
        Me.dte_CClosureStart.Value = New DateTime(CInt(CDbl(AppSettings.DefaultDateFormat)), ManifestKeyHolder.GetInt(573264), ManifestKeyHolder.GetInt(573268))
        Me.dte_CClosureEnd.Value = New DateTime(CInt(CDbl(AppSettings.DefaultDateFormat)), ManifestKeyHolder.GetInt(573272), ManifestKeyHolder.GetInt(573276))
        Me.dte_CMeetng.Value = New DateTime(CInt(CDbl(AppSettings.DefaultDateFormat)), ManifestKeyHolder.GetInt(573280), ManifestKeyHolder.GetInt(573284))
        Me.dte_PMeetng.Value = New DateTime(CInt(CDbl(AppSettings.DefaultNumberFormat)), ManifestKeyHolder.GetInt(573288), ManifestKeyHolder.GetInt(573292))
        ' All pickers end unchecked, so ValidateDates treats them as unset until the user ticks
        ' them. Their Values still feed the comparisons that ignore Checked.
        Me.dte_CStart.Checked = False
        Me.dte_PStart.Checked = False
        Me.dte_OStart.Checked = False
        Me.dte_CEnd.Checked = False
        Me.dte_PEnd.Checked = False
        Me.dte_OEnd.Checked = False
        Me.dte_CClosureStart.Checked = False
        Me.dte_CClosureEnd.Checked = False
        Me.dte_CMeetng.Checked = False
        Me.dte_PMeetng.Checked = False
    End Sub

    ''' <summary>
    ''' Finds the row whose id matches e. If the row's text column is empty, the method recurses on
    ''' the id stored in another column of that row. Otherwise it returns whether the normalized
    ''' text contains the marker. Recursion stops only at a row with non-empty text or at an
    ''' exception. Any exception gives False: no matching row, a DBNull value that CStr cannot
    ''' convert, or a next id that is not an integer.
    ''' </summary>
    Private Function CheckNodeChain(ByVal e As Integer) As Boolean
        Try
            If CStr(ModelDataSet.Tables(ManifestDataHolder.GetString2(26277)).[Select](ManifestDataHolder.GetString2(28053) & CStr(e))(0)(ManifestDataHolder.GetString2(157765))) = "" Then
                ' Each level repeats the same Select up to three times; the row is not cached
                ' between tests.
                Return CheckNodeChain(CInt(CStr(ModelDataSet.Tables(ManifestDataHolder.GetString2(26277)).[Select](ManifestDataHolder.GetString2(28053) & CStr(e))(0)(ManifestDataHolder.GetString2(128536)))))
            End If
            ' Contains is ordinal and unaffected by Option Compare Text; any case-insensitivity
            ' comes only from TextNormalizer.Normalize.
            If TextNormalizer.Normalize(CStr(ModelDataSet.Tables(ManifestDataHolder.GetString2(26277)).[Select](ManifestDataHolder.GetString2(28053) & CStr(e))(0)(ManifestDataHolder.GetString2(157765)))).Contains(ManifestDataHolder.GetString2(219817)) Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Uses the same row lookup as CheckNodeChain but tests a different marker and never follows
    ''' the chain. It has no Try, so a missing row or DBNull value throws to the caller instead of
    ''' returning False.
    ''' </summary>
    Private Function IsNodeMarked(ByVal e As Integer) As Boolean
        If TextNormalizer.Normalize(CStr(ModelDataSet.Tables(ManifestDataHolder.GetString2(26277)).[Select](ManifestDataHolder.GetString2(28053) & CStr(e))(0)(ManifestDataHolder.GetString2(157765)))).Contains(ManifestDataHolder.GetString2(219814)) Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
