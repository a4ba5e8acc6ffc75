' Builds the taxonomy tree grid from the rows of one table in the export DataSet. FillTaxonomyTree
' adds one top-level grid node per selected row and appends a matching row to dt_taxonomy, then
' sets the node's display text and code cell. It then calls AddTaxonomyNodes2 with arguments that
' depend on the WebCombo1 text. Shared form state includes _fullPathTable, _expandedNodes,
' _rowCounter, _logBuilder and _isInitialized, and a fresh log builder per row lets each row's log
' be written to a file on its own. After the loop it expands a node and calls
' ShowDifferenceMessage, and it may select the node named by the pending
' App.AppSettings.TargetName. HasChildRows answers whether a level value has matching rows in the
' same table.
Imports System.Text
Imports AdvancedDataGridView

Partial Public Class Frm_Excel
    Inherits Form

#Region " TaxonomyTree "

    '*******************************************************************************************************************************************
    '*科目
    '********************************************************************************************************************************************/
    Public Sub FillTaxonomyTree()

        ' The grid is cleared and both lookup tables are recreated before any node is added, so
        ' nodes and path entries from an earlier fill do not remain.
        InitializeTables()
        tgv_Taxonomy.Nodes.Clear()

        _fullPathTable = App.HashtableFactory.Create()
        _expandedNodes = App.HashtableFactory.Create()
        ' _isInitialized gets one value here and another after the loop, so anything that reads it
        ' while the tree is being filled sees the value set here.
        _isInitialized = App.ManifestKeyHolder.GetInt(218124) <> 0
        Dim drs As DataRow() = App.RowSelector2.[Select](App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(20559)), App.ManifestDataHolder.GetString2(368395))
        ' The start index and the step both come from keyed settings rather than literals, so the
        ' loop does not have to visit every selected row.
        For intii As Integer = App.ManifestKeyHolder.GetInt(218128) To drs.Length - 1 Step App.ManifestKeyHolder.GetInt(218336)
            Dim row As DataRow = drs(intii)

            ' Each row has its own Try, so a failure on one row skips the rest of that row's work
            ' and the loop moves on. Any grid node already added for that row stays in the tree.
            Try

                ' The builder is replaced per row, so the text checked in the write step at the
                ' end of the loop body holds only what this row's processing added.
                _logBuilder = App.ReportBuilderFactory.Create()
                '增加节点
                Dim treeNode As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.Nodes.Add("")
                ' The node whose cells are filled below is fetched by a keyed index, not taken
                ' from the Add call just above.
                Dim categoryNode As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.Nodes(App.ManifestKeyHolder.GetInt(218132))
                Dim dr As TreeNode = App.TreeNodeFactory.Create()
                '类目
                _rowCounter += App.ManifestKeyHolder.GetInt(218136)
                Dim rows As DataRowCollection = App.RowCollectionProvider.GetRows(dt_taxonomy)
                Dim values As Object() = New Object(App.ManifestKeyHolder.GetInt(218140) - 1) {}
                values(App.ManifestKeyHolder.GetInt(218144)) = _rowCounter
                ' Numeric fields are converted to Double before they are stored, so a field that
                ' cannot be converted throws and the row is abandoned by the per-row Try.
                values(App.ManifestKeyHolder.GetInt(218148)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(26016))))
                values(App.ManifestKeyHolder.GetInt(218152)) = App.ManifestKeyHolder.GetInt(218156)
                values(App.ManifestKeyHolder.GetInt(218160)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(128536))))
                values(App.ManifestKeyHolder.GetInt(218164)) = App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(21130))
                values(App.ManifestKeyHolder.GetInt(218168)) = App.ManifestDataHolder.GetString2(4552)
                values(App.ManifestKeyHolder.GetInt(218172)) = App.ManifestDataHolder.GetString2(4552)
                values(App.ManifestKeyHolder.GetInt(218176)) = App.ManifestDataHolder.GetString2(4552)
                values(App.ManifestKeyHolder.GetInt(218180)) = App.ManifestDataHolder.GetString2(4552)
                values(App.ManifestKeyHolder.GetInt(218184)) = App.ManifestDataHolder.GetString2(4552)
                values(App.ManifestKeyHolder.GetInt(218188)) = App.ManifestDataHolder.GetString2(4552)
                values(App.ManifestKeyHolder.GetInt(218192)) = App.ManifestKeyHolder.GetInt(218196)
                values(App.ManifestKeyHolder.GetInt(218200)) = ""
                ' The new dt_taxonomy row is built from the values array, so each slot filled
                ' above lands in the column at that array position.
                Dim newRow As DataRow = App.RowAdder.AddRow(rows, values)
                App.NodeTagSetter.SetTag(categoryNode, App.ListFactory.CreateStyle())
                '科目
                Dim cells As Object = App.NodeAccessor.GetCells(categoryNode)
                Dim memberName As String = App.ManifestDataHolder.GetString2(32923)
                Dim args As Object() = New Object(App.ManifestKeyHolder.GetInt(218204) - 1) {}
                Dim sourceRow As DataRow
                sourceRow = row
                args(App.ManifestKeyHolder.GetInt(218208)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(26016))
                ' argValues is the same array as args, and copied is the same array as copyBack,
                ' so anything the invoker writes into them is visible through both names.
                Dim argValues As Object() = args
                Dim copyBack As Boolean() = New Boolean(App.ManifestKeyHolder.GetInt(218212) - 1) {}
                copyBack(App.ManifestKeyHolder.GetInt(218216)) = App.ManifestKeyHolder.GetInt(218220) <> 0
                Dim copied As Boolean() = copyBack
                Dim result As Object = App.MemberInvoker.CallMember(cells, Nothing, memberName, args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(218224) <> 0)
                ' The argument is written back into the source row's column only when the invoker
                ' flags it in copyBack, so the DataRow can pick up a value changed by the
                ' late-bound call.
                If copied(App.ManifestKeyHolder.GetInt(218228)) Then
                    App.RowValueWriter.SetRowValue(sourceRow, App.ManifestDataHolder.GetString2(26016), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(argValues(App.ManifestKeyHolder.GetInt(218232)))))
                End If

                '设置完整科目信息
                If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218199), App.ManifestKeyHolder.GetInt(218236) <> 0) = 0 Then
                    ' For the first matching value, the cell member is called with a fixed string
                    ' instead of the row's field, and no copy-back array is passed.
                    Dim firstCells As Object = App.NodeAccessor.GetCells(categoryNode)
                    Dim firstMemberName As String = App.ManifestDataHolder.GetString2(32923)
                    Dim firstArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(218240) - 1) {}
                    firstArgs(App.ManifestKeyHolder.GetInt(218244)) = App.ManifestDataHolder.GetString2(218210)
                    Dim firstResult As Object = App.MemberInvoker.CallMember(firstCells, Nothing, firstMemberName, firstArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(218248) <> 0)
                ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218215), App.ManifestKeyHolder.GetInt(218252) <> 0) = 0 Then
                    Dim secondCells As Object = App.NodeAccessor.GetCells(categoryNode)
                    Dim secondMemberName As String = App.ManifestDataHolder.GetString2(32923)
                    Dim secondArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(218256) - 1) {}
                    secondArgs(App.ManifestKeyHolder.GetInt(218260)) = App.ManifestDataHolder.GetString2(218228)
                    Dim secondResult As Object = App.MemberInvoker.CallMember(secondCells, Nothing, secondMemberName, secondArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(218264) <> 0)
                Else
                    Dim otherCells As Object = App.NodeAccessor.GetCells(categoryNode)
                    Dim otherMemberName As String = App.ManifestDataHolder.GetString2(32923)
                    Dim otherArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(218268) - 1) {}
                    ' Here sourceRow and argValues are pointed at this branch's row and argument
                    ' array, so the copy-back check below reads the right array.
                    sourceRow = row
                    otherArgs(App.ManifestKeyHolder.GetInt(218272)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(218176))
                    argValues = otherArgs
                    Dim otherCopyBack As Boolean() = New Boolean(App.ManifestKeyHolder.GetInt(218276) - 1) {}
                    otherCopyBack(App.ManifestKeyHolder.GetInt(218280)) = App.ManifestKeyHolder.GetInt(218284) <> 0
                    copied = otherCopyBack
                    Dim otherResult As Object = App.MemberInvoker.CallMember(otherCells, Nothing, otherMemberName, otherArgs, Nothing, Nothing, otherCopyBack, App.ManifestKeyHolder.GetInt(218288) <> 0)
                    If copied(App.ManifestKeyHolder.GetInt(218292)) Then
                        App.RowValueWriter.SetRowValue(sourceRow, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(argValues(App.ManifestKeyHolder.GetInt(218296)))))
                    End If
                End If
                '类目-Datatable
                App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(categoryNode), App.NodeStyleColorProvider.CreateDefault())

                ' The code cell write has its own empty Catch, so a failure there does not stop
                ' the image index being set or the child nodes being added.
                Try
                    '科目代码-站位符号
                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(categoryNode.Cells, App.ManifestKeyHolder.GetInt(218300)), App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(21130))))
                Catch ex As Exception
                End Try
                categoryNode.ImageIndex = App.ManifestKeyHolder.GetInt(218304)

                ' The three branches differ only in the fourth and fifth arguments passed to
                ' AddTaxonomyNodes2. The table and parent node are the same in each.
                If App.StringComparer.CompareString(App.ComboSelection.GetText(WebCombo1), App.ManifestDataHolder.GetString2(218516), App.ManifestKeyHolder.GetInt(218308) <> 0) = 0 Then
                    AddTaxonomyNodes2(row, categoryNode, App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(20559)), App.ManifestDataHolder.GetString2(219258), App.ManifestKeyHolder.GetInt(218312))
                ElseIf App.StringComparer.CompareString(App.ComboSelection.GetText(WebCombo1), App.ManifestDataHolder.GetString2(218543), App.ManifestKeyHolder.GetInt(218316) <> 0) = 0 Then
                    AddTaxonomyNodes2(row, categoryNode, App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(20559)), App.ManifestDataHolder.GetString2(219287), App.ManifestKeyHolder.GetInt(218320))
                Else
                    AddTaxonomyNodes2(row, categoryNode, App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(20559)), App.ManifestDataHolder.GetString2(219316), App.ManifestKeyHolder.GetInt(218324))
                End If
                ' The log is written to disk only when the builder's cleaned text differs from the
                ' comparison string. The writer is flushed and closed within the same row's pass.
                If App.StringComparer.CompareString(App.SessionState.Clean(App.BuilderTextReader.GetText(_logBuilder)), App.ManifestDataHolder.GetString2(45514), App.ManifestKeyHolder.GetInt(218328) <> 0) <> 0 Then
                    ' The file path joins the application base path with a fixed name, and the
                    ' second argument is a keyed flag passed to the writer factory.
                    Dim sw As System.IO.StreamWriter = App.StreamWriterFactory.CreateWriter(App.FilterBuilder.BuildFilter(App.AppPaths2.GetBasePath(), App.ManifestDataHolder.GetString2(367907)), App.ManifestKeyHolder.GetInt(218332) <> 0)
                    App.ReportWriter.Write(sw, App.ReportSerializer.Serialize(_logBuilder))
                    App.WriterFlusher.Flush(sw)
                    App.WriterCloser.Close(sw)
                End If

            Catch ex As Exception

            End Try
        Next

        ' This runs outside any Try, so the node is expanded only when Nodes holds an entry at this index.
        If tgv_Taxonomy.Nodes.Count > App.ManifestKeyHolder.GetInt(218340) Then
            Dim bool As Boolean = tgv_Taxonomy.Nodes(App.ManifestKeyHolder.GetInt(218340)).Expand()
        End If
        ' This value is set only after every row has been processed and the first node has had its
        ' chance to expand.
        _isInitialized = App.ManifestKeyHolder.GetInt(218344) <> 0
        ShowDifferenceMessage()

        Try
            If App.StringComparer.CompareString(App.AppSettings.TargetName, "", App.ManifestKeyHolder.GetInt(218348) <> 0) <> 0 Then
                'catid
                Dim catId As String = App.StringConverter.ToText(App.HashLookup.GetValue(_fullPathTable, App.AppSettings.TargetName))
                SelectNodeByPath(catId, "", App.ManifestKeyHolder.GetInt(218352) <> 0, App.ManifestKeyHolder.GetInt(218356) <> 0)
                ' This expands whichever node is current after the selection. If no node is
                ' current, the call throws and the error reaches the Catch below.
                Dim bool2 As Boolean = tgv_Taxonomy.CurrentNode.Expand()
                ' Clearing TargetName after a successful selection means a later refill does not
                ' jump to the same node again.
                App.AppSettings.TargetName = ""
            End If
        Catch ex As Exception
            Dim vbMsgBoxResult As DialogResult = App.MessageDisplayer.Show(App.ExceptionFormatter.FormatMessage(ex))
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Builds a filter from two fixed strings with the level between them, and selects matching
    ''' rows from the same export table that the tree is filled from.
    ''' </summary>
    Private Function HasChildRows(intLvl As Integer) As Boolean
        ' The result is decided by comparing the match count with a keyed threshold. Each of the
        ' two outcomes returns a keyed flag rather than a literal True or False.
        If App.RowSelector2.[Select](App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(20559)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(28053), App.IndexFormatter.ToText(intLvl), App.ManifestDataHolder.GetString2(368432))).Length > App.ManifestKeyHolder.GetInt(218360) Then
            Return App.ManifestKeyHolder.GetInt(218364) <> 0
        End If
        Return App.ManifestKeyHolder.GetInt(218368) <> 0
    End Function

End Class
