Option Strict Off
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.DataTable
Imports System.Linq
Imports System.Reflection
Imports Ionic.Zip
Imports Newtonsoft.Json
Imports System.Web
Imports System.Xml.Serialization
Imports System.ComponentModel
Partial Public Class frm_GenerateXml2012_14
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Builds one level of a tree grid from a taxonomy table, then recurses to build the levels below
  ''' it. Each row that a filter built from dr selects from dt_taxonomylist gets a new node under
  ''' grnode. The node's cells are filled from that row, from model tables in ModelDataSet and from
  ''' late-bound calls on the node's cells. Amounts are then summed into the cells, a row is
  ''' appended to dt_taxonomy, and the method calls itself for the new node. Afterwards the node's
  ''' key is registered in _levelLookup and _nodePathsByKey, or a childless node is removed when the
  ''' hidden-axis flag is set. The fields _rowCounter and _lastSearchText carry across rows and
  ''' recursive calls, so the order in which rows are visited changes the results, and every
  ''' exception raised in the body is caught and dropped.
  ''' </summary>
  Private Sub AddTaxonomyNodes(ByVal dr As DataRow, _
                  ByVal grnode As AdvancedDataGridView.TreeGridNode, _
                  ByVal dt_taxonomylist As DataTable, _
                  Optional ByVal parentid As String = "", _
                  Optional ByVal level As Integer = 0)
    ' The outer handler only sees failures outside the per-row Try, which are those raised while
    ' choosing drarr. Such a failure leaves this level with no new nodes and is not reported to
    ' the caller or to the enclosing recursive call.
    Try
      ' drarr holds the rows that become this level's nodes, in the order given by the sort
      ' string. An empty result means this call adds no children under grnode, which is how the
      ' recursion stops.
      Dim drarr() As DataRow
      ' An empty parentid builds the filter from a fixed prefix and dr's own column value.
      ' Otherwise the filter is built around parentid. Both branches append dr's value and use the
      ' same sort string, so sibling order comes from the sort, not from table order.
      If App.StringComparer.CompareString(parentid, "", App.ManifestKeyHolder.GetInt(586016) <> 0) = 0 Then
        drarr = App.RowSelector.SelectRows(dt_taxonomylist, App.StringConverter.ToText(App.StringJoiner2.Join(App.ManifestDataHolder.GetString2(26021), App.RowFieldReader.GetColumnValue(dr, App.ManifestDataHolder.GetString2(26016)))), App.ManifestDataHolder.GetString2(128608))
      Else
        ' BuildFilter places parentid between two fixed pieces, and the result is joined with dr's
        ' column value. The final filter text therefore carries both parentid and dr's value.
        drarr = App.RowSelector.SelectRows(dt_taxonomylist, App.StringConverter.ToText(App.StringJoiner2.Join(App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(219526), parentid, App.ManifestDataHolder.GetString2(219551)), App.RowFieldReader.GetColumnValue(dr, App.ManifestDataHolder.GetString2(26016)))), App.ManifestDataHolder.GetString2(128608))
      End If
      ' Each row is handled completely before the next sibling starts, including the whole
      ' recursive descent into it. So the _rowCounter and _lastSearchText values a sibling sees
      ' already include everything done under the earlier siblings.
      For Each drr As DataRow In drarr
        ' A failure in this row outside the inner Try blocks skips only the rest of this row. If
        ' it happens after the node was added, the partly filled node stays under grnode with no
        ' taxonomy row and no key registration.
        Try
          ' This flag comes from a manifest key, not from row data, so it is the same for every
          ' row. It matters only for nodes that end up with no children.
          Dim isHiddenAxisNode As Boolean = CByte(App.ManifestKeyHolder.GetInt(586024)) <> 0
          ' A skipped row gets no grid node and no taxonomy row, and its subtree is never visited,
          ' so its descendants are dropped too. VB's And and Or do not short-circuit, so every
          ' operand runs, including every column read, even when the result is already decided.
          ' And binds tighter than Or, which splits the test into two And-groups joined by Or.
          If App.BoolConverter2.ToBoolean(App.BoolConverter.Combine(CObj(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(21130))))), App.ManifestDataHolder.GetString2(334142)) And If(_isLoading, 1, 0) = App.ManifestKeyHolder.GetInt(586028) Or App.StringComparer.CompareString(App.TextNormalizer.Normalize(NatureOfReport), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(107313)), App.ManifestKeyHolder.GetInt(586032) <> 0) = App.ManifestKeyHolder.GetInt(586036) And App.ListContainsChecker.Contains(_columnIndexes, App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(21130))))), App.BoolPairOperator.Combine(CObj(App.ComboSelectedIndexReader.GetValue(WebCombo1) = App.ManifestKeyHolder.GetInt(586040)), App.ValueEqualityChecker.CompareValues(App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(21130)), App.ManifestDataHolder.GetString2(127754), App.ManifestKeyHolder.GetInt(586044) <> 0)))) Then Continue For
          ' The new node is found by counting back from the end, which assumes Add appends at the
          ' end and that nothing else adds to grnode in between.
          grnode.Nodes.Add("")
          ' nodex is the handle for every later cell write, for the taxonomy row, for the
          ' recursive call and for the removal further down, so all of them act on the node just
          ' added.
          Dim nodex As AdvancedDataGridView.TreeGridNode = grnode.Nodes(grnode.Nodes.Count - App.ManifestKeyHolder.GetInt(586048))
          ' coaid starts as the text of the same column that the skip test reads. It is written
          ' into the node's cells, used in the lookup filter below, and serves as the fallback
          ' text when that lookup finds nothing usable.
          Dim coaid As String = App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(21130)))
          ' Only when this column compares equal to a fixed value does the row set the shared
          ' search text. Otherwise _lastSearchText keeps whatever an earlier row left in it, and
          ' that row may sit under another parent or at another level.
          If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(219576)))))), App.ManifestDataHolder.GetString2(19952), App.ManifestKeyHolder.GetInt(586052) <> 0) = 0 Then
            ' _lastSearchText is a form field, so it feeds the lookup filter below for this node
            ' and for every later node until another matching row replaces it.
            _lastSearchText = App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(27604)))
            ' coaid keeps only the text after a fixed separator. For example, if IndexOf finds the
            ' separator at position 4, the kept text starts at 4 plus the manifest offset.
            coaid = App.StringConverter2.AsString(App.StringSlicer.Substring(coaid, App.IndexFinder.IndexOf(coaid, App.ManifestDataHolder.GetString2(26361)) + App.ManifestKeyHolder.GetInt(586056)))
          End If
          App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nodex.Cells, App.ManifestKeyHolder.GetInt(586060)), coaid)
          App.NodeTagSetter.SetTag(nodex, App.ListFactory.CreateStyle())
          ' This is a late-bound call with one by-reference argument. When the flag in copyBack
          ' comes back true, the possibly changed argument is written into drr, so this loop can
          ' change rows of dt_taxonomylist as it reads them.
          Dim args As Object() = New Object(App.ManifestKeyHolder.GetInt(586064) - 1) {}
          ' The argument is the column that also builds the child filter in the recursive call and
          ' supplies the numeric key stored in the taxonomy row, so a write-back here changes
          ' both.
          args(App.ManifestKeyHolder.GetInt(586068)) = App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(26016))
          Dim copyBack As Boolean() = New Boolean(App.ManifestKeyHolder.GetInt(586072) - 1) {}
          ' The copy-back flag is set from a manifest value. When it is false, any change the
          ' callee makes to the argument is ignored.
          copyBack(App.ManifestKeyHolder.GetInt(586076)) = App.ManifestKeyHolder.GetInt(586080) <> 0
          ' The member name comes from manifest data and is resolved on the cells object at run
          ' time. If that call throws, the per-row handler drops everything after it for this row.
          App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nodex), Nothing, App.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(586084) <> 0)
          If copyBack(App.ManifestKeyHolder.GetInt(586088)) Then
            App.RowValueWriter.SetRowValue(drr, App.ManifestDataHolder.GetString2(26016), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(586092)))))
          End If
          ' linkValue keys the model-table lookup below and is passed by reference in both
          ' branches. A value copied back there replaces only this local, not the row.
          Dim linkValue As String = App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(21113)))
          ' A failure inside this Try ends the cell filling early and skips
          ' FillNodeCellFromLookup. The next Try block still runs, so the amounts and the taxonomy
          ' row are still produced for the node.
          Try
            ' A second cell also receives coaid. The next cell gets the normalized key form of the
            ' text column that supplies _lastSearchText and a taxonomy-row value.
            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nodex.Cells, App.ManifestKeyHolder.GetInt(586096)), coaid)
            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nodex.Cells, App.ManifestKeyHolder.GetInt(586100)), App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(27604))))))
            ' The model table is searched by linkValue. When the match count exceeds a manifest
            ' threshold, a model row feeds the cells; otherwise the second branch fills the same
            ' kind of cells without one.
            If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(218055)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(218078), App.SessionState.ToStr(CObj(linkValue)), App.ManifestDataHolder.GetString2(12688))).Length > App.ManifestKeyHolder.GetInt(586104) Then
              ' The same select is run again to take one row, ds, at a manifest index. ds supplies
              ' the amount and text columns read further down in this branch.
              Dim ds As DataRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(218055)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(218078), App.SessionState.ToStr(CObj(linkValue)), App.ManifestDataHolder.GetString2(12688)))(App.ManifestKeyHolder.GetInt(586108))
              ' Two fixed values of this column are replaced by fixed texts in the late-bound
              ' call. Any other value is passed through by reference and may be written back into
              ' drr, so the row can change here too.
              If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218199), App.ManifestKeyHolder.GetInt(586112) <> 0) = 0 Then
                args = New Object(App.ManifestKeyHolder.GetInt(586116) - 1) {}
                args(App.ManifestKeyHolder.GetInt(586120)) = App.ManifestDataHolder.GetString2(218210)
                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nodex), Nothing, App.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(586124) <> 0)
              ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218215), App.ManifestKeyHolder.GetInt(586128) <> 0) = 0 Then
                args = New Object(App.ManifestKeyHolder.GetInt(586132) - 1) {}
                args(App.ManifestKeyHolder.GetInt(586136)) = App.ManifestDataHolder.GetString2(218228)
                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nodex), Nothing, App.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(586140) <> 0)
              Else
                ' Any other value of the column is passed unchanged. With copy-back set, a value
                ' changed by the callee replaces the column in drr.
                args = New Object(App.ManifestKeyHolder.GetInt(586144) - 1) {}
                args(App.ManifestKeyHolder.GetInt(586148)) = App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(218176))
                copyBack = New Boolean(App.ManifestKeyHolder.GetInt(586152) - 1) {}
                copyBack(App.ManifestKeyHolder.GetInt(586156)) = App.ManifestKeyHolder.GetInt(586160) <> 0
                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nodex), Nothing, App.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(586164) <> 0)
                If copyBack(App.ManifestKeyHolder.GetInt(586168)) Then
                  App.RowValueWriter.SetRowValue(drr, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(586172)))))
                End If
              End If
              ' The model-row amounts pass through NumberConverter.Format before the late-bound
              ' call, so the cells receive formatted values rather than raw column contents.
              args = New Object(App.ManifestKeyHolder.GetInt(586176) - 1) {}
              args(App.ManifestKeyHolder.GetInt(586180)) = CObj(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(ds, App.ManifestDataHolder.GetString2(19812))))))
              App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nodex), Nothing, App.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(586184) <> 0)
              args = New Object(App.ManifestKeyHolder.GetInt(586188) - 1) {}
              args(App.ManifestKeyHolder.GetInt(586192)) = CObj(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(ds, App.ManifestDataHolder.GetString2(21098))))))
              App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nodex), Nothing, App.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(586196) <> 0)
              ' linkValue goes through by reference. When it is copied back it is converted to
              ' String with ChangeType, and a result that cannot convert throws and ends this Try.
              args = New Object(App.ManifestKeyHolder.GetInt(586200) - 1) {}
              args(App.ManifestKeyHolder.GetInt(586204)) = linkValue
              copyBack = New Boolean(App.ManifestKeyHolder.GetInt(586208) - 1) {}
              copyBack(App.ManifestKeyHolder.GetInt(586212)) = App.ManifestKeyHolder.GetInt(586216) <> 0
              App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nodex), Nothing, App.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(586220) <> 0)
              If copyBack(App.ManifestKeyHolder.GetInt(586224)) Then
                linkValue = DirectCast(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(586228))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
              End If
              ' These two values come from drr rather than from ds, so they are the same whether
              ' or not the model row carries such columns.
              args = New Object(App.ManifestKeyHolder.GetInt(586232) - 1) {}
              args(App.ManifestKeyHolder.GetInt(586236)) = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(128439))))
              App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nodex), Nothing, App.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(586240) <> 0)
              args = New Object(App.ManifestKeyHolder.GetInt(586244) - 1) {}
              args(App.ManifestKeyHolder.GetInt(586248)) = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(219702))))
              App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nodex), Nothing, App.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(586252) <> 0)
              ' The column already mapped at the start of this branch is passed again here,
              ' unconverted, to the other member name.
              args = New Object(App.ManifestKeyHolder.GetInt(586256) - 1) {}
              args(App.ManifestKeyHolder.GetInt(586260)) = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(218176))))
              App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nodex), Nothing, App.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(586264) <> 0)
              args = New Object(App.ManifestKeyHolder.GetInt(586268) - 1) {}
              ' One amount comes from the model row and the next from drr itself, and both go
              ' through NumberConverter.Format.
              args(App.ManifestKeyHolder.GetInt(586272)) = CObj(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(ds, App.ManifestDataHolder.GetString2(148082))))))
              App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nodex), Nothing, App.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(586276) <> 0)
              args = New Object(App.ManifestKeyHolder.GetInt(586280) - 1) {}
              args(App.ManifestKeyHolder.GetInt(586284)) = CObj(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(96981))))))
              App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nodex), Nothing, App.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(586288) <> 0)
              ' A non-empty text in the model row is used as is. Otherwise the cell's own current
              ' text is reused after five fixed substrings are stripped, one after another.
              If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(ds, App.ManifestDataHolder.GetString2(27604))))), "", App.ManifestKeyHolder.GetInt(586292) <> 0) <> 0 Then
                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nodex.Cells, App.ManifestKeyHolder.GetInt(586296)), App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(ds, App.ManifestDataHolder.GetString2(27604))))))
              Else
                ' The text read here comes from one of this node's cells as written so far, so the
                ' result depends on the earlier calls. A text containing none of the five
                ' substrings is written back unchanged.
                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nodex.Cells, App.ManifestKeyHolder.GetInt(586300)), App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(nodex.Cells, App.ManifestKeyHolder.GetInt(586304)))))), App.ManifestDataHolder.GetString2(218113), ""), App.ManifestDataHolder.GetString2(75870), ""), App.ManifestDataHolder.GetString2(218134), ""), App.ManifestDataHolder.GetString2(218159), ""), App.ManifestDataHolder.GetString2(218000), ""))
              End If
            Else
              ' Without a model row, the same three-way mapping of this column runs as in the
              ' branch above, so both branches treat that value alike.
              If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218199), App.ManifestKeyHolder.GetInt(586308) <> 0) = 0 Then
                args = New Object(App.ManifestKeyHolder.GetInt(586312) - 1) {}
                args(App.ManifestKeyHolder.GetInt(586316)) = App.ManifestDataHolder.GetString2(218210)
                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nodex), Nothing, App.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(586320) <> 0)
              ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218215), App.ManifestKeyHolder.GetInt(586324) <> 0) = 0 Then
                args = New Object(App.ManifestKeyHolder.GetInt(586328) - 1) {}
                args(App.ManifestKeyHolder.GetInt(586332)) = App.ManifestDataHolder.GetString2(218228)
                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nodex), Nothing, App.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(586336) <> 0)
              Else
                args = New Object(App.ManifestKeyHolder.GetInt(586340) - 1) {}
                args(App.ManifestKeyHolder.GetInt(586344)) = App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(218176))
                copyBack = New Boolean(App.ManifestKeyHolder.GetInt(586348) - 1) {}
                copyBack(App.ManifestKeyHolder.GetInt(586352)) = App.ManifestKeyHolder.GetInt(586356) <> 0
                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nodex), Nothing, App.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(586360) <> 0)
                If copyBack(App.ManifestKeyHolder.GetInt(586364)) Then
                  App.RowValueWriter.SetRowValue(drr, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(586368)))))
                End If
              End If
              args = New Object(App.ManifestKeyHolder.GetInt(586372) - 1) {}
              ' With no model row, the amount cells get fixed values instead of formatted model
              ' amounts.
              args(App.ManifestKeyHolder.GetInt(586376)) = CObj(App.ManifestKeyHolder.GetInt(586380))
              App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nodex), Nothing, App.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(586384) <> 0)
              args = New Object(App.ManifestKeyHolder.GetInt(586388) - 1) {}
              args(App.ManifestKeyHolder.GetInt(586392)) = CObj(App.ManifestKeyHolder.GetInt(586396))
              App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nodex), Nothing, App.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(586400) <> 0)
              ' linkValue takes the same by-reference step as in the model branch.
              args = New Object(App.ManifestKeyHolder.GetInt(586404) - 1) {}
              args(App.ManifestKeyHolder.GetInt(586408)) = linkValue
              copyBack = New Boolean(App.ManifestKeyHolder.GetInt(586412) - 1) {}
              copyBack(App.ManifestKeyHolder.GetInt(586416)) = App.ManifestKeyHolder.GetInt(586420) <> 0
              App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nodex), Nothing, App.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(586424) <> 0)
              If copyBack(App.ManifestKeyHolder.GetInt(586428)) Then
                linkValue = DirectCast(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(586432))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
              End If
              ' Unlike the model branch, these two drr columns are passed by reference, so drr may
              ' be updated from the call's result.
              args = New Object(App.ManifestKeyHolder.GetInt(586436) - 1) {}
              args(App.ManifestKeyHolder.GetInt(586440)) = App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(128439))
              copyBack = New Boolean(App.ManifestKeyHolder.GetInt(586444) - 1) {}
              copyBack(App.ManifestKeyHolder.GetInt(586448)) = App.ManifestKeyHolder.GetInt(586452) <> 0
              App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nodex), Nothing, App.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(586456) <> 0)
              If copyBack(App.ManifestKeyHolder.GetInt(586460)) Then
                App.RowValueWriter.SetRowValue(drr, App.ManifestDataHolder.GetString2(128439), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(586464)))))
              End If
              args = New Object(App.ManifestKeyHolder.GetInt(586468) - 1) {}
              args(App.ManifestKeyHolder.GetInt(586472)) = App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(219702))
              copyBack = New Boolean(App.ManifestKeyHolder.GetInt(586476) - 1) {}
              copyBack(App.ManifestKeyHolder.GetInt(586480)) = App.ManifestKeyHolder.GetInt(586484) <> 0
              App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nodex), Nothing, App.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(586488) <> 0)
              If copyBack(App.ManifestKeyHolder.GetInt(586492)) Then
                App.RowValueWriter.SetRowValue(drr, App.ManifestDataHolder.GetString2(219702), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(586496)))))
              End If
              ' The column handled at the start of this branch goes through once more, this time
              ' with copy-back, so drr can change a second time in one iteration.
              args = New Object(App.ManifestKeyHolder.GetInt(586500) - 1) {}
              args(App.ManifestKeyHolder.GetInt(586504)) = App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(218176))
              copyBack = New Boolean(App.ManifestKeyHolder.GetInt(586508) - 1) {}
              copyBack(App.ManifestKeyHolder.GetInt(586512)) = App.ManifestKeyHolder.GetInt(586516) <> 0
              App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nodex), Nothing, App.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(586520) <> 0)
              If copyBack(App.ManifestKeyHolder.GetInt(586524)) Then
                App.RowValueWriter.SetRowValue(drr, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(586528)))))
              End If
              args = New Object(App.ManifestKeyHolder.GetInt(586532) - 1) {}
              args(App.ManifestKeyHolder.GetInt(586536)) = CObj(App.ManifestKeyHolder.GetInt(586540))
              App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nodex), Nothing, App.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(586544) <> 0)
              args = New Object(App.ManifestKeyHolder.GetInt(586548) - 1) {}
              ' The drr amount is formatted the same way as in the model branch, so this value
              ' does not depend on whether the lookup matched.
              args(App.ManifestKeyHolder.GetInt(586552)) = CObj(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(96981))))))
              App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nodex), Nothing, App.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(586556) <> 0)
              ' Here the five-substring strip always runs, since there is no model text to prefer
              ' over the cell's own text.
              App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nodex.Cells, App.ManifestKeyHolder.GetInt(586560)), App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(nodex.Cells, App.ManifestKeyHolder.GetInt(586564)))))), App.ManifestDataHolder.GetString2(218113), ""), App.ManifestDataHolder.GetString2(75870), ""), App.ManifestDataHolder.GetString2(218134), ""), App.ManifestDataHolder.GetString2(218159), ""), App.ManifestDataHolder.GetString2(218000), ""))
            End If
            ' Runs for both branches, but only if nothing above threw. A failure earlier in this
            ' Try skips it.
            FillNodeCellFromLookup(nodex)
          Catch ex As Exception
          End Try
          ' This Try is separate from the one above, so the lookups and sums still run when the
          ' cell filling failed part way.
          Try
            ' Both cells are blanked first, so a node whose lookups find nothing shows empty cells
            ' rather than values from another source.
            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nodex.Cells, App.ManifestKeyHolder.GetInt(586568)), "")
            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nodex.Cells, App.ManifestKeyHolder.GetInt(586572)), "")
            ' The lookup runs only when this cell is still empty. It uses coaid, the carried-over
            ' _lastSearchText and the AppSettings.Original value.
            If App.StringComparer.CompareString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(nodex.Cells, App.ManifestKeyHolder.GetInt(586576))))), "", App.ManifestKeyHolder.GetInt(586580) <> 0) = 0 Then
              ' The six parts are placed at manifest indices and then joined. An earlier row's
              ' _lastSearchText can therefore take part in this node's search.
              Dim filterParts As String() = New String(App.ManifestKeyHolder.GetInt(586584) - 1) {}
              filterParts(App.ManifestKeyHolder.GetInt(586588)) = App.ManifestDataHolder.GetString2(12716)
              filterParts(App.ManifestKeyHolder.GetInt(586592)) = App.SessionState.ToStr(CObj(coaid))
              filterParts(App.ManifestKeyHolder.GetInt(586596)) = App.ManifestDataHolder.GetString2(360075)
              filterParts(App.ManifestKeyHolder.GetInt(586600)) = App.SessionState.ToStr(CObj(_lastSearchText))
              filterParts(App.ManifestKeyHolder.GetInt(586604)) = App.ManifestDataHolder.GetString2(21329)
              filterParts(App.ManifestKeyHolder.GetInt(586608)) = App.AppSettings.Original
              ' The lookup is used only when its match count equals a manifest value. On any other
              ' count, the cell falls back to coaid.
              If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(12130)), App.ArrayJoiner.JoinValues(filterParts)).Length = App.ManifestKeyHolder.GetInt(586612) Then
                ' The same filter is rebuilt and the select run again to fetch the row ff at a
                ' manifest index.
                filterParts = New String(App.ManifestKeyHolder.GetInt(586616) - 1) {}
                filterParts(App.ManifestKeyHolder.GetInt(586620)) = App.ManifestDataHolder.GetString2(12716)
                filterParts(App.ManifestKeyHolder.GetInt(586624)) = App.SessionState.ToStr(CObj(coaid))
                filterParts(App.ManifestKeyHolder.GetInt(586628)) = App.ManifestDataHolder.GetString2(360075)
                filterParts(App.ManifestKeyHolder.GetInt(586632)) = App.SessionState.ToStr(CObj(_lastSearchText))
                filterParts(App.ManifestKeyHolder.GetInt(586636)) = App.ManifestDataHolder.GetString2(21329)
                filterParts(App.ManifestKeyHolder.GetInt(586640)) = App.AppSettings.Original
                Dim ff As DataRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(12130)), App.ArrayJoiner.JoinValues(filterParts))(App.ManifestKeyHolder.GetInt(586644))
                ' A non-empty value in the found row wins. An empty value falls back to coaid, the
                ' same as when no single match was found.
                If App.StringComparer.CompareString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(ff, App.ManifestDataHolder.GetString2(218258)))), "", App.ManifestKeyHolder.GetInt(586648) <> 0) <> 0 Then
                  App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nodex.Cells, App.ManifestKeyHolder.GetInt(586652)), App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(ff, App.ManifestDataHolder.GetString2(218258)))))
                Else
                  App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nodex.Cells, App.ManifestKeyHolder.GetInt(586656)), coaid)
                End If
              Else
                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nodex.Cells, App.ManifestKeyHolder.GetInt(586660)), coaid)
              End If
            End If
            Dim compareResult As Integer = App.StringComparer.CompareString(App.TextNormalizer.Normalize(coaid), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(616104)), App.ManifestKeyHolder.GetInt(586664) <> 0)
            ' The same column is read and tested three times against three fixed substrings. Each
            ' test is turned into 1 or 0 and compared with its own manifest value. The combined
            ' result chooses which value is added under the node.
            If If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(129509)), 1, 0) = App.ManifestKeyHolder.GetInt(586668) And If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(158472)), 1, 0) = App.ManifestKeyHolder.GetInt(586672) And If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(158501)), 1, 0) = App.ManifestKeyHolder.GetInt(586676) Then
              App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(nodex), App.NodeStyleColorProvider.CreateDefault())
            Else
              App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(nodex), App.ForeColorProvider.GetColor())
            End If
            ' Each lookup has its own Try, so a failure in one leaves its cell blank and the
            ' following lookup and sums still run.
            Try
              App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nodex.Cells, App.ManifestKeyHolder.GetInt(586680)), "")
              args = New Object(App.ManifestKeyHolder.GetInt(586684) - 1) {}
              args(App.ManifestKeyHolder.GetInt(586688)) = CObj(App.ManifestKeyHolder.GetInt(586692))
              ' The key is read through a late-bound indexer on the node's cells, so it reflects
              ' the values already written for this node. The match count must exceed a manifest
              ' threshold before a row is taken.
              If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.Build(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(nodex), args, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.Original)).Length > App.ManifestKeyHolder.GetInt(586696) Then
                args = New Object(App.ManifestKeyHolder.GetInt(586700) - 1) {}
                args(App.ManifestKeyHolder.GetInt(586704)) = CObj(App.ManifestKeyHolder.GetInt(586708))
                Dim ht As DataRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.Build(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(nodex), args, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.Original))(App.ManifestKeyHolder.GetInt(586712))
                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nodex.Cells, App.ManifestKeyHolder.GetInt(586716)), App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(ht, App.ManifestDataHolder.GetString2(19943))))))
              End If
            Catch ex As Exception
            End Try
            ' The same lookup in the same table, matched against AppSettings.Current instead of
            ' Original, fills its own cell.
            Try
              App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nodex.Cells, App.ManifestKeyHolder.GetInt(586720)), "")
              args = New Object(App.ManifestKeyHolder.GetInt(586724) - 1) {}
              args(App.ManifestKeyHolder.GetInt(586728)) = CObj(App.ManifestKeyHolder.GetInt(586732))
              If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.Build(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(nodex), args, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.Current)).Length > App.ManifestKeyHolder.GetInt(586736) Then
                args = New Object(App.ManifestKeyHolder.GetInt(586740) - 1) {}
                args(App.ManifestKeyHolder.GetInt(586744)) = CObj(App.ManifestKeyHolder.GetInt(586748))
                Dim prevRow As DataRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.Build(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(nodex), args, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.Current))(App.ManifestKeyHolder.GetInt(586752))
                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nodex.Cells, App.ManifestKeyHolder.GetInt(586756)), App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(prevRow, App.ManifestDataHolder.GetString2(19943))))))
              End If
            Catch ex As Exception
            End Try
            ' The sum key is read from the node's cells at a manifest index, so it depends on the
            ' cell values set above.
            args = New Object(App.ManifestKeyHolder.GetInt(586760) - 1) {}
            args(App.ManifestKeyHolder.GetInt(586764)) = CObj(App.ManifestKeyHolder.GetInt(586768))
            ' Each matching row's amount is added onto whatever the cell already holds. For
            ' example, a cell at 0 with rows of 100 and 250 ends at 350. No matching rows leaves
            ' the cell unchanged.
            Dim currentRows As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.Build(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(nodex), args, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.Original))
            For Each nd As DataRow In currentRows
              App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nodex.Cells, App.ManifestKeyHolder.GetInt(586776)), CObj(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(nodex.Cells, App.ManifestKeyHolder.GetInt(586780))))) + App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(nd, App.ManifestDataHolder.GetString2(21383))))))
            Next
            ' The second sum repeats the first against AppSettings.Current and adds onto its own
            ' target cell in the same way.
            args = New Object(App.ManifestKeyHolder.GetInt(586788) - 1) {}
            args(App.ManifestKeyHolder.GetInt(586792)) = CObj(App.ManifestKeyHolder.GetInt(586796))
            Dim previousRows As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.Build(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(nodex), args, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.Current))
            For Each prev As DataRow In previousRows
              App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nodex.Cells, App.ManifestKeyHolder.GetInt(586804)), CObj(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(nodex.Cells, App.ManifestKeyHolder.GetInt(586808))))) + App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(prev, App.ManifestDataHolder.GetString2(21383))))))
            Next
          Catch ex As Exception
          End Try
          ' _rowCounter is shared by the whole recursion and advances once for each node that gets
          ' this far, including nodes later removed as hidden. Its value becomes this node's row
          ' number and the level passed to its children.
          _rowCounter += App.ManifestKeyHolder.GetInt(586816)
          Dim nodeAmount As Decimal
          Try
            ' An empty or unparseable cell becomes 0 rather than dropping the taxonomy row.
            nodeAmount = CDec(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(nodex.Cells, App.ManifestKeyHolder.GetInt(586820)))))))
          Catch ex As Exception
            nodeAmount = 0D
          End Try
          ' dt_taxonomy is a form field, so rows from every level and every recursive call land in
          ' one table.
          Dim taxonomyRows As DataRowCollection = App.RowCollectionProvider.GetRows(dt_taxonomy)
          ' Values are placed by index, so each index must track the column order of dt_taxonomy,
          ' and the array length must match its column count.
          Dim rowValues As Object() = New Object(App.ManifestKeyHolder.GetInt(586824) - 1) {}
          rowValues(App.ManifestKeyHolder.GetInt(586828)) = CObj(_rowCounter)
          ' The key column is stored as a Double through DoubleConverter and includes any
          ' write-back from the late-bound call near the top of the loop.
          rowValues(App.ManifestKeyHolder.GetInt(586832)) = CObj(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(26016)))))
          rowValues(App.ManifestKeyHolder.GetInt(586836)) = CObj(level)
          rowValues(App.ManifestKeyHolder.GetInt(586840)) = CObj(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(128536)))))
          ' The raw column value is stored, not coaid, so any prefix cut from coaid above is still
          ' present in this field.
          rowValues(App.ManifestKeyHolder.GetInt(586844)) = App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(21130))
          ' This stores the parent node's cell value, linking the row to its parent.
          rowValues(App.ManifestKeyHolder.GetInt(586848)) = App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(grnode.Cells, App.ManifestKeyHolder.GetInt(586852)))
          rowValues(App.ManifestKeyHolder.GetInt(586856)) = App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(28060))
          ' tagIndex is only the target position for the late-bound cell value read below.
          Dim tagIndex As Integer = App.ManifestKeyHolder.GetInt(586860)
          args = New Object(App.ManifestKeyHolder.GetInt(586864) - 1) {}
          args(App.ManifestKeyHolder.GetInt(586868)) = CObj(App.ManifestKeyHolder.GetInt(586872))
          ' The value at tagIndex comes from the new node's cells, so it reflects the writes made
          ' above, not the raw row.
          rowValues(tagIndex) = App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(nodex), args, Nothing)
          ' Three more drr columns are copied as is.
          rowValues(App.ManifestKeyHolder.GetInt(586876)) = App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(81708))
          rowValues(App.ManifestKeyHolder.GetInt(586880)) = App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(81691))
          rowValues(App.ManifestKeyHolder.GetInt(586884)) = App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(81672))
          ' nodeAmount is the Decimal parsed above from the node's cell, or 0 when parsing failed.
          rowValues(App.ManifestKeyHolder.GetInt(586888)) = CObj(nodeAmount)
          rowValues(App.ManifestKeyHolder.GetInt(586892)) = App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(27604))
          ' A fixed manifest value fills this position for every row.
          rowValues(App.ManifestKeyHolder.GetInt(586896)) = CObj(App.ManifestKeyHolder.GetInt(586900))
          ' If AddRow throws, the per-row handler skips the recursion and key registration, so the
          ' node stays in the grid with no children and no lookup entries.
          App.RowAdder.AddRow(taxonomyRows, rowValues)
          ' Recursion is depth-first, and this node's taxonomy row is added before its children
          ' are visited, so in dt_taxonomy a parent always comes before its descendants. The child
          ' call always passes an empty parentid, so only the outermost call can use the parentid
          ' filter. The value passed as level is _rowCounter, not a depth count: children of the
          ' third node added get level 3, whatever their depth.
          AddTaxonomyNodes(drr, nodex, dt_taxonomylist, "", _rowCounter)
          ' HasChildren is checked after the recursive call, so it counts only the children still
          ' present, since a childless hidden child removes itself.
          If nodex.HasChildren Then
            App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(nodex), App.NodeStyleColorProvider.CreateDefault())
            args = New Object(App.ManifestKeyHolder.GetInt(586904) - 1) {}
            ' The key is read from the node's cells through the late-bound indexer, and the same
            ' read is repeated to build the entry.
            args(App.ManifestKeyHolder.GetInt(586908)) = CObj(App.ManifestKeyHolder.GetInt(586912))
            ' Only the first node with a given key is registered. A later node with the same key
            ' keeps the earlier index path in _levelLookup.
            If App.HashLookup.GetValue(_levelLookup, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(nodex), args, Nothing))) Is Nothing Then
              args = New Object(App.ManifestKeyHolder.GetInt(586916) - 1) {}
              args(App.ManifestKeyHolder.GetInt(586920)) = CObj(App.ManifestKeyHolder.GetInt(586924))
              ' FullIndexPath is taken after the children were added, and it is stored under the
              ' key read from the node's cells.
              App.HashAdder.AddEntry(_levelLookup, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(nodex), args, Nothing)), tgv_Taxonomy.FullIndexPath(nodex))
            End If
            args = New Object(App.ManifestKeyHolder.GetInt(586928) - 1) {}
            args(App.ManifestKeyHolder.GetInt(586932)) = CObj(App.ManifestKeyHolder.GetInt(586936))
            ' Same first-wins rule for _nodePathsByKey. Every node stores the current _keyPrefix,
            ' not its own path.
            If App.HashLookup.GetValue(_nodePathsByKey, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(nodex), args, Nothing))) Is Nothing Then
              args = New Object(App.ManifestKeyHolder.GetInt(586940) - 1) {}
              args(App.ManifestKeyHolder.GetInt(586944)) = CObj(App.ManifestKeyHolder.GetInt(586948))
              ' The value stored is the current _keyPrefix field, so every node registered while
              ' it holds one value gets that same value.
              App.HashAdder.AddEntry(_nodePathsByKey, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(nodex), args, Nothing)), _keyPrefix)
            End If
          ElseIf isHiddenAxisNode Then
            ' The removed node keeps its row in dt_taxonomy and its _rowCounter step, since both
            ' happened before this test, and it registers no keys.
            grnode.Nodes.Remove(nodex)
          Else
            ' A kept leaf registers its keys in the same way as a node with children, but no extra
            ' AddNode call is made for it.
            args = New Object(App.ManifestKeyHolder.GetInt(586952) - 1) {}
            args(App.ManifestKeyHolder.GetInt(586956)) = CObj(App.ManifestKeyHolder.GetInt(586960))
            If App.HashLookup.GetValue(_levelLookup, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(nodex), args, Nothing))) Is Nothing Then
              args = New Object(App.ManifestKeyHolder.GetInt(586964) - 1) {}
              args(App.ManifestKeyHolder.GetInt(586968)) = CObj(App.ManifestKeyHolder.GetInt(586972))
              App.HashAdder.AddEntry(_levelLookup, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(nodex), args, Nothing)), tgv_Taxonomy.FullIndexPath(nodex))
            End If
            args = New Object(App.ManifestKeyHolder.GetInt(586976) - 1) {}
            args(App.ManifestKeyHolder.GetInt(586980)) = CObj(App.ManifestKeyHolder.GetInt(586984))
            If App.HashLookup.GetValue(_nodePathsByKey, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(nodex), args, Nothing))) Is Nothing Then
              args = New Object(App.ManifestKeyHolder.GetInt(586988) - 1) {}
              args(App.ManifestKeyHolder.GetInt(586992)) = CObj(App.ManifestKeyHolder.GetInt(586996))
              App.HashAdder.AddEntry(_nodePathsByKey, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(nodex), args, Nothing)), _keyPrefix)
            End If
          End If
        Catch ex As Exception
        End Try
      Next
    Catch ex As Exception
    End Try
  End Sub

End Class
