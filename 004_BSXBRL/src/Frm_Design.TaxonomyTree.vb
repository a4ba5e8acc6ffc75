' Rebuilds the taxonomy tree grid from the form's data set. For each row selected from one table,
' it adds a top-level grid node, appends a matching row to _dataTable, fills the node's cells from
' the source row and passes the row and node to PopulateTreeNodes for the deeper levels. The
' lookup tables and _pathBuilder are form state that this method resets before PopulateTreeNodes
' runs. After each root, text gathered in _pathBuilder may be written to a file. Once all roots
' are done, the node at the guarded index is expanded and the progress display is closed.
Imports WebControl
Imports BSXBRL.Frm_BusinessEntityInputData
Imports BSXBRL.Frm_Report
Imports DevExpress.Spreadsheet
Imports System.DirectoryServices
Imports System.ComponentModel
Imports AdvancedDataGridView
Imports System.Text
Imports System.IO
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.Internal
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.Office
Imports MSHTML
Imports unvell.ReoGrid
Imports Microsoft.Web.WebUtilClient
Imports BSXBRL.Frm_Message
Imports WebDock
Imports BSXBRL.Frm_Element
Imports BSXBRL.Frm_TrustedAnchor
Imports DevExpress.XtraEditors

Partial Public Class Frm_Design
    Inherits Form

    ''' <summary>
    ''' Rows are selected again on every call and the tree is cleared first, but _rowCounter is not
    ''' reset here, so numbering continues from earlier calls.
    ''' </summary>
    Sub FillTaxonomyTree()
        CreateTaxonomyTable()
        Me.tgv_Taxonomy.Nodes.Clear()
        ' Fresh lookup tables replace the old ones so that entries from a previous fill are not
        ' kept, and they exist before any PopulateTreeNodes call below.
        _conceptNodes = App.HashtableFactory.Create()
        _elementNodes = App.HashtableFactory.Create()
        App.SessionState.ToStr(App.ManifestDataHolder.GetString2(82547), App.ManifestKeyHolder.GetInt(443516), App.ManifestKeyHolder.GetInt(443520))
        ' Root rows come from one table of _dataSet, filtered by a fixed select expression; an
        ' empty result skips the loop and leaves the tree empty.
        Dim rootRows As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(26277)), App.ManifestDataHolder.GetString2(368395))
        Dim index As Integer = App.ManifestKeyHolder.GetInt(443524)
        ' The index step sits outside the Try below, so a row that throws is skipped without
        ' ending the loop.
        Do While index < rootRows.Length
            Dim AllData As DataRow = rootRows(index)
            Try
                ' A new builder is created for each root row, so text collected for one root is
                ' written out on its own after PopulateTreeNodes returns.
                _pathBuilder = App.ReportBuilderFactory.Create()
                Dim ChildTableNode As AdvancedDataGridView.TreeGridNode = Me.tgv_Taxonomy.Nodes.Add(App.ManifestDataHolder.GetString2(4552))
                ' The node that receives this root's values is fetched by a fixed index into the
                ' top-level nodes, not taken from the value returned by Add.
                Dim sop As AdvancedDataGridView.TreeGridNode = Me.tgv_Taxonomy.Nodes(App.ManifestKeyHolder.GetInt(443528))
                Dim xyh As System.Windows.Forms.TreeNode = App.TreeNodeFactory.CreateNode()
                ' The counter is incremented before it is stored, so each appended row gets the
                ' next number; for example, a counter of 5 gives this row 6.
                _rowCounter += App.ManifestKeyHolder.GetInt(443532)
                Dim tableRows As DataRowCollection = App.RowCollectionProvider.GetRows(_dataTable)
                ' Each slot of the new row is set by position: the counter, two source fields
                ' converted to Double, one source field copied as it is, and several fixed strings
                ' and integers.
                Dim values As Object() = New Object(App.ManifestKeyHolder.GetInt(443536) - 1) {}
                values(App.ManifestKeyHolder.GetInt(443540)) = _rowCounter
                values(App.ManifestKeyHolder.GetInt(443544)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(AllData, App.ManifestDataHolder.GetString2(26016))))
                values(App.ManifestKeyHolder.GetInt(443548)) = App.ManifestKeyHolder.GetInt(443552)
                values(App.ManifestKeyHolder.GetInt(443556)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(AllData, App.ManifestDataHolder.GetString2(128536))))
                values(App.ManifestKeyHolder.GetInt(443560)) = App.RowFieldReader.GetColumnValue(AllData, App.ManifestDataHolder.GetString2(21130))
                values(App.ManifestKeyHolder.GetInt(443564)) = App.ManifestDataHolder.GetString2(4552)
                values(App.ManifestKeyHolder.GetInt(443568)) = App.ManifestDataHolder.GetString2(4552)
                values(App.ManifestKeyHolder.GetInt(443572)) = App.ManifestDataHolder.GetString2(4552)
                values(App.ManifestKeyHolder.GetInt(443576)) = App.ManifestDataHolder.GetString2(4552)
                values(App.ManifestKeyHolder.GetInt(443580)) = App.ManifestDataHolder.GetString2(4552)
                values(App.ManifestKeyHolder.GetInt(443584)) = App.ManifestDataHolder.GetString2(4552)
                values(App.ManifestKeyHolder.GetInt(443588)) = App.ManifestKeyHolder.GetInt(443592)
                ' The row is appended before the node is filled, so a later failure in this
                ' iteration still leaves it in _dataTable.
                Dim AllDataDic As DataRow = App.RowAdder.AddRow(tableRows, values)
                App.NodeTagSetter.SetTag(sop, App.ListFactory.CreateStyle())

                Dim nameCells As Object = App.NodeAccessor.GetCells(sop)
                Dim nameMember As String = App.ManifestDataHolder.GetString2(32923)
                Dim nameArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(443596) - 1) {}
                nameArgs(App.ManifestKeyHolder.GetInt(443600)) = App.RowFieldReader.GetColumnValue(AllData, App.ManifestDataHolder.GetString2(26016))
                Dim nameCopyBack As Boolean() = New Boolean(App.ManifestKeyHolder.GetInt(443604) - 1) {}
                nameCopyBack(App.ManifestKeyHolder.GetInt(443608)) = App.ManifestKeyHolder.GetInt(443612) <> 0
                ' This is a late-bound call on the node's cells with the source field as its
                ' argument; the copy-back flag lets a by-reference change made by the callee come
                ' back, and if it does, the new value is written into the same field of the source
                ' row.
                App.MemberInvoker.CallMember(nameCells, Nothing, nameMember, nameArgs, Nothing, Nothing, nameCopyBack, App.ManifestKeyHolder.GetInt(443616) <> 0)
                If nameCopyBack(App.ManifestKeyHolder.GetInt(443620)) Then
                    App.RowValueWriter.SetRowValue(AllData, App.ManifestDataHolder.GetString2(26016), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(nameArgs(App.ManifestKeyHolder.GetInt(443624)))))
                End If

                ' The kind field is unwrapped, cleaned, converted and normalized, then compared
                ' with two fixed values, where a result of 0 means equal. A match shows a fixed
                ' label; otherwise the raw field is passed, with the same copy-back into the row
                ' as the name step.
                If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(AllData, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218199), App.ManifestKeyHolder.GetInt(443628) <> 0) = 0 Then
                    Dim kindCells As Object = App.NodeAccessor.GetCells(sop)
                    Dim kindMember As String = App.ManifestDataHolder.GetString2(32923)
                    Dim kindArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(443632) - 1) {}
                    kindArgs(App.ManifestKeyHolder.GetInt(443636)) = App.ManifestDataHolder.GetString2(218210)
                    App.MemberInvoker.CallMember(kindCells, Nothing, kindMember, kindArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(443640) <> 0)
                ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(AllData, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218215), App.ManifestKeyHolder.GetInt(443644) <> 0) = 0 Then
                    Dim kindCells As Object = App.NodeAccessor.GetCells(sop)
                    Dim kindMember As String = App.ManifestDataHolder.GetString2(32923)
                    Dim kindArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(443648) - 1) {}
                    kindArgs(App.ManifestKeyHolder.GetInt(443652)) = App.ManifestDataHolder.GetString2(218228)
                    App.MemberInvoker.CallMember(kindCells, Nothing, kindMember, kindArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(443656) <> 0)
                Else
                    Dim kindCells As Object = App.NodeAccessor.GetCells(sop)
                    Dim kindMember As String = App.ManifestDataHolder.GetString2(32923)
                    Dim kindArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(443660) - 1) {}
                    kindArgs(App.ManifestKeyHolder.GetInt(443664)) = App.RowFieldReader.GetColumnValue(AllData, App.ManifestDataHolder.GetString2(218176))
                    Dim kindCopyBack As Boolean() = New Boolean(App.ManifestKeyHolder.GetInt(443668) - 1) {}
                    kindCopyBack(App.ManifestKeyHolder.GetInt(443672)) = App.ManifestKeyHolder.GetInt(443676) <> 0
                    App.MemberInvoker.CallMember(kindCells, Nothing, kindMember, kindArgs, Nothing, Nothing, kindCopyBack, App.ManifestKeyHolder.GetInt(443680) <> 0)
                    If kindCopyBack(App.ManifestKeyHolder.GetInt(443684)) Then
                        App.RowValueWriter.SetRowValue(AllData, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(kindArgs(App.ManifestKeyHolder.GetInt(443688)))))
                    End If
                End If

                ' The cell write has its own empty Catch, so a failed write leaves that cell
                ' unchanged while the node still gets its image and children.
                Try
                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(sop.Cells, App.ManifestKeyHolder.GetInt(443692)), App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(AllData, App.ManifestDataHolder.GetString2(21130))))
                Catch cellEx As Exception
                End Try
                sop.ImageIndex = App.ManifestKeyHolder.GetInt(443696)

                ' The combo text chooses which fixed argument pair goes to PopulateTreeNodes, and
                ' any text other than the two compared values falls to the last branch. All three
                ' branches pass the same table the root rows came from.
                If App.StringComparer.CompareString(App.ComboSelection.GetText(WebCombo1), App.ManifestDataHolder.GetString2(218516), App.ManifestKeyHolder.GetInt(443700) <> 0) = 0 Then
                    PopulateTreeNodes(AllData, sop, App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(26277)), App.ManifestDataHolder.GetString2(459146), App.ManifestKeyHolder.GetInt(443704))
                ElseIf App.StringComparer.CompareString(App.ComboSelection.GetText(WebCombo1), App.ManifestDataHolder.GetString2(218543), App.ManifestKeyHolder.GetInt(443708) <> 0) = 0 Then
                    PopulateTreeNodes(AllData, sop, App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(26277)), App.ManifestDataHolder.GetString2(459163), App.ManifestKeyHolder.GetInt(443712))
                Else
                    PopulateTreeNodes(AllData, sop, App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(26277)), App.ManifestDataHolder.GetString2(392415), App.ManifestKeyHolder.GetInt(443716))
                End If

                ' Output is written only when the cleaned builder text differs from a fixed value;
                ' the file path joins the display path with a fixed name.
                If App.StringComparer.CompareString(App.SessionState.Clean(App.BuilderTextReader.GetText(_pathBuilder)), App.ManifestDataHolder.GetString2(45514), App.ManifestKeyHolder.GetInt(443720) <> 0) <> 0 Then
                    Dim writer As System.IO.StreamWriter = App.StreamWriterFactory.CreateWriter(App.FilterBuilder.BuildFilter(App.AppPaths2.GetDisplayPath(), App.ManifestDataHolder.GetString2(367907)), App.ManifestKeyHolder.GetInt(443724) <> 0)
                    App.ReportWriter.WriteLine(writer, App.ReportSerializer.ToText(_pathBuilder))
                    App.WriterFlusher.CloseFile(writer)
                    App.WriterCloser.DisposeData(writer)
                End If
            Catch ex As Exception
            End Try
            index += App.ManifestKeyHolder.GetInt(443728)
        Loop
        App.SessionState.ToStr(App.ManifestDataHolder.GetString2(219363), App.ManifestKeyHolder.GetInt(443732), App.ManifestKeyHolder.GetInt(443736))
        ' The same key serves as both the bound and the index, so the node is expanded only when
        ' it exists; with no roots, nothing is expanded.
        If tgv_Taxonomy.Nodes.Count > App.ManifestKeyHolder.GetInt(443740) Then
            tgv_Taxonomy.Nodes(App.ManifestKeyHolder.GetInt(443740)).Expand()
        End If

        ' This runs after the loop regardless of how the individual rows went, since per-row
        ' errors are caught inside the loop.
        App.SessionState.CloseProgress()
    End Sub
End Class
