' Builds a tree grid of nodes from a flat DataTable of parent-child rows, recursing from a given
' node downward. Each new node's cells are filled from its source row and from a lookup table
' keyed by the node's full path, then from sums of a numeric column taken from matching rows of
' another table. For each node it creates, it also appends one row to _dataTable, numbered by
' _rowCounter, and records the node's index path in _conceptNodes. PopulateNodes calls itself for
' each child, and for nodes that already have children, and hands off to LoadNodes when no child
' rows match. _rowCounter, _dataTable, _dataSet and _conceptNodes are form fields, so the order in
' which nodes are created decides the row numbers.
Imports AdvancedDataGridView
Imports App
Imports Microsoft.VisualBasic.CompilerServices
Imports Newtonsoft.Json
Imports RemoteClass
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.DirectoryServices
Imports System.Runtime.InteropServices
Imports System.Runtime.Remoting
Imports System.Security.Cryptography
Imports Brasatia.CGST.DALC
Imports Brasatia.CGST.ENTITY
Imports BrasatiaDownload
Imports WeifenLuo.WinFormsUI.Docking


Partial Public Class Frm_Design
    Inherits System.Windows.Forms.Form

#Region " Variabili di Classe "
    ''' <summary>
    ''' Read only as the depth argument handed to LoadNodes; nothing in this file assigns it.
    ''' </summary>
    Private _fillDepth As Integer
#End Region


    ''' <summary>
    ''' Expands node e using the rows of dtR whose filter matches idN. count becomes the parent
    ''' number stored in each new _dataTable row, and indexR and GoToiId are copied unchanged into
    ''' those rows. idMaster is the value used when filling the new nodes' cells.
    ''' </summary>
    Private Sub PopulateNodes(e As TreeGridNode, idN As Integer, dtR As DataTable, idMaster As String, Optional LivelloXBRL As Integer = 2, Optional count As Integer = 0, Optional indexR As String = "", Optional GoToiId As String = "")
        ' A node that already has children reads no rows itself. Each existing child is revisited
        ' with the same idN, with count reset to a looked-up value and empty index and target
        ' strings.
        If e.HasChildren Then
            For Each r As TreeGridNode In e.Nodes

                ' Recursion happens before the style step, so every grandchild is visited before
                ' its parent child is styled.
                PopulateNodes(r, idN, dtR, idMaster, LivelloXBRL, EnumLookup.GetInt(443744), "", "")
                If r.HasChildren Then
                    ' The style step runs only for children that actually hold nodes after the
                    ' recursive visit.
                    ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(r), NodeStyleColorProvider.CreateDefault())
                End If
            Next

        ElseIf dtR.Select(ManifestDataHolder.GetString2(26021) & IndexFormatter.ToText(idN)).Length = EnumLookup.GetInt(443748) Then
            ' When the number of rows matching idN equals a looked-up count, no node is created at
            ' this level. The same node e is expanded again, keyed by a column of one of the
            ' matching rows, so that row is skipped and its own children are attached directly
            ' under e.
            PopulateNodes(e, IntConverter.ToInteger(dtR.Select(ManifestDataHolder.GetString2(26021) & IndexFormatter.ToText(idN))(EnumLookup.GetInt(443752))(ManifestDataHolder.GetString2(26016))), dtR, idMaster, LivelloXBRL, count, indexR, GoToiId)
            If e.HasChildren Then
                ' The style step is applied after the recursive expansion, so it only runs if that
                ' expansion produced nodes.
                ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(e), NodeStyleColorProvider.CreateDefault())
            End If
            Exit Sub
        Else
            ' Both conditions must hold: the match count equals one looked-up value and
            ' LivelloXBRL equals another. Loading is then delegated to LoadNodes, with the text of
            ' one of e's cells, instead of reading rows from dtR.
            If dtR.Select(ManifestDataHolder.GetString2(26021) & IndexFormatter.ToText(idN)).Length = EnumLookup.GetInt(443756) And LivelloXBRL = EnumLookup.GetInt(443760) Then
                ' The return right after this call means rows from dtR are never added for this
                ' node in this case.
                LoadNodes(e, _fillDepth, dtR, count, AppHelpers.StringConverter.ToText(e.Cells(EnumLookup.GetInt(443764)).Value), GoToiId)
                Exit Sub
            End If

            ' The same filter string is rebuilt here as in the tests above, so every branch looks
            ' at the same set of rows for idN.
            For Each r As DataRow In dtR.Select(ManifestDataHolder.GetString2(26021) & IndexFormatter.ToText(idN))
                ' A failure on one row only ends work on that row and is traced. Any node
                ' already added for it stays in the grid, and the loop continues with the next row.
                Try
                    ' The node is created with the row's value in its first cell. Its style tag is
                    ' set before any other cell is written.
                    Dim nr = e.Nodes.Add(r(ManifestDataHolder.GetString2(21130)))
                    ' The new node is read back as the last entry of e.Nodes, so this relies on
                    ' Add appending at the end.
                    Dim NewNode As TreeGridNode = e.Nodes(e.Nodes.Count - 1)
                    NodeTagSetter.SetTag(NewNode, ListFactory.CreateStyle())

                    ' The copyBack array lets NewLateBinding write back a ByRef parameter: if the
                    ' late-bound member changes the argument, copyBack(0) is True afterwards and
                    ' the new value is stored back into the row. The final True discards any
                    ' return value.
                    Dim callArgs As Object() = New Object() {r(ManifestDataHolder.GetString2(26016))}
                    Dim copyBack As Boolean() = New Boolean() {True}
                    NewLateBinding.LateCall(NodeAccessor.GetCells(NewNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, True)
                    If copyBack(0) Then
                        r(ManifestDataHolder.GetString2(26016)) = callArgs(0)
                    End If

                    ' kddr is the node's full path from the root. It is both the key for the
                    ' lookup table and one of the values passed to the cells.
                    Dim kddr As String = tgv_Taxonomy.FullPath(NewNode, "")
                    NewNode.Cells(EnumLookup.GetInt(443816)).Value = r(ManifestDataHolder.GetString2(27604))

                    Dim dt As DataRow
                    ' If the lookup table has rows for this path, the first one (dt) supplies
                    ' several values. Otherwise the Else branch uses looked-up constants in the
                    ' same positions.
                    If _dataSet.Tables(ManifestDataHolder.GetString2(218055)).Select(ManifestDataHolder.GetString2(218078) & SessionState.ToStr(kddr) & ManifestDataHolder.GetString2(12688)).Length > EnumLookup.GetInt(443820) Then
                        dt = _dataSet.Tables(ManifestDataHolder.GetString2(218055)).Select(ManifestDataHolder.GetString2(218078) & SessionState.ToStr(kddr) & ManifestDataHolder.GetString2(12688))(EnumLookup.GetInt(443824))

                        ' The value chosen here depends on the row's column once formatted, and on
                        ' idMaster. If the column equals a constant, idMaster goes through one
                        ' member. If idMaster, normalized, equals one of two fixed strings, a
                        ' matching fixed string is passed to the other member. In any other case,
                        ' idMaster itself goes to that other member.
                        If NumberConverter.Format(SessionState.Clean(r(ManifestDataHolder.GetString2(219702)))) = EnumLookup.GetConstant(443828) Then
                            callArgs = New Object() {idMaster}
                            copyBack = New Boolean() {True}
                            NewLateBinding.LateCall(NodeAccessor.GetCells(NewNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, True)
                            If copyBack(0) Then
                                idMaster = CType(callArgs(0), String)
                            End If
                        ElseIf AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(idMaster)), ManifestDataHolder.GetString2(368621), EnumLookup.GetInt(443868) <> 0) = 0 Then
                            NewLateBinding.LateCall(NodeAccessor.GetCells(NewNode), Nothing, ManifestDataHolder.GetString2(32923), New Object() {ManifestDataHolder.GetString2(218228)}, Nothing, Nothing, Nothing, True)
                        ElseIf AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(idMaster)), ManifestDataHolder.GetString2(368626), EnumLookup.GetInt(443884) <> 0) = 0 Then
                            NewLateBinding.LateCall(NodeAccessor.GetCells(NewNode), Nothing, ManifestDataHolder.GetString2(32923), New Object() {ManifestDataHolder.GetString2(218210)}, Nothing, Nothing, Nothing, True)
                        Else
                            callArgs = New Object() {idMaster}
                            copyBack = New Boolean() {True}
                            NewLateBinding.LateCall(NodeAccessor.GetCells(NewNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, True)
                            If copyBack(0) Then
                                idMaster = CType(callArgs(0), String)
                            End If
                        End If

                        ' Both branches make the same sequence of late-bound calls with the same
                        ' two member names. They differ only in whether values come from dt or
                        ' from looked-up constants, so changing one branch without the other
                        ' shifts what follows.
                        NewLateBinding.LateCall(NodeAccessor.GetCells(NewNode), Nothing, ManifestDataHolder.GetString2(218048), New Object() {NumberConverter.Format(SessionState.Clean(dt(ManifestDataHolder.GetString2(19812))))}, Nothing, Nothing, Nothing, True)
                        NewLateBinding.LateCall(NodeAccessor.GetCells(NewNode), Nothing, ManifestDataHolder.GetString2(218048), New Object() {NumberConverter.Format(SessionState.Clean(dt(ManifestDataHolder.GetString2(21098))))}, Nothing, Nothing, Nothing, True)

                        ' kddr, the row's two columns and idMaster are passed with copy-back. A
                        ' ByRef change by the callee therefore updates the local path, the DataRow
                        ' itself, and the idMaster used by later calls in this iteration and by
                        ' later sibling rows.
                        callArgs = New Object() {kddr}
                        copyBack = New Boolean() {True}
                        NewLateBinding.LateCall(NodeAccessor.GetCells(NewNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, True)
                        If copyBack(0) Then
                            kddr = CType(callArgs(0), String)
                        End If

                        callArgs = New Object() {r(ManifestDataHolder.GetString2(128439))}
                        copyBack = New Boolean() {True}
                        NewLateBinding.LateCall(NodeAccessor.GetCells(NewNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, True)
                        If copyBack(0) Then
                            r(ManifestDataHolder.GetString2(128439)) = callArgs(0)
                        End If

                        callArgs = New Object() {r(ManifestDataHolder.GetString2(219702))}
                        copyBack = New Boolean() {True}
                        NewLateBinding.LateCall(NodeAccessor.GetCells(NewNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, True)
                        If copyBack(0) Then
                            r(ManifestDataHolder.GetString2(219702)) = callArgs(0)
                        End If

                        callArgs = New Object() {idMaster}
                        copyBack = New Boolean() {True}
                        NewLateBinding.LateCall(NodeAccessor.GetCells(NewNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, True)
                        If copyBack(0) Then
                            idMaster = CType(callArgs(0), String)
                        End If

                        NewLateBinding.LateCall(NodeAccessor.GetCells(NewNode), Nothing, ManifestDataHolder.GetString2(32923), New Object() {NumberConverter.Format(SessionState.Clean(dt(ManifestDataHolder.GetString2(148082))))}, Nothing, Nothing, Nothing, True)

                        ' The display text comes from dt's column when that column is non-empty,
                        ' and otherwise from the node's own cell. Five fixed substrings are
                        ' removed in turn by replacing each with an empty string.
                        If StringConverter2.AsString(SessionState.Clean(dt(ManifestDataHolder.GetString2(27604)))) <> "" Then
                            NewNode.Cells(EnumLookup.GetInt(444100)).Value = StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(dt(ManifestDataHolder.GetString2(27604)))), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), "")
                        Else
                            NewNode.Cells(EnumLookup.GetInt(444104)).Value = StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(NewNode.Cells(EnumLookup.GetInt(444108)).Value)), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), "")
                        End If
                    Else
                        ' This branch is for paths with no lookup row. The choice based on
                        ' idMaster is the same as in the dt branch above.
                        If NumberConverter.Format(SessionState.Clean(r(ManifestDataHolder.GetString2(219702)))) = EnumLookup.GetConstant(444112) Then
                            callArgs = New Object() {idMaster}
                            copyBack = New Boolean() {True}
                            NewLateBinding.LateCall(NodeAccessor.GetCells(NewNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, True)
                            If copyBack(0) Then
                                idMaster = CType(callArgs(0), String)
                            End If
                        ElseIf AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(idMaster)), ManifestDataHolder.GetString2(368621), EnumLookup.GetInt(444152) <> 0) = 0 Then
                            NewLateBinding.LateCall(NodeAccessor.GetCells(NewNode), Nothing, ManifestDataHolder.GetString2(32923), New Object() {ManifestDataHolder.GetString2(218228)}, Nothing, Nothing, Nothing, True)
                        ElseIf AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(idMaster)), ManifestDataHolder.GetString2(368626), EnumLookup.GetInt(444168) <> 0) = 0 Then
                            NewLateBinding.LateCall(NodeAccessor.GetCells(NewNode), Nothing, ManifestDataHolder.GetString2(32923), New Object() {ManifestDataHolder.GetString2(218210)}, Nothing, Nothing, Nothing, True)
                        Else
                            callArgs = New Object() {idMaster}
                            copyBack = New Boolean() {True}
                            NewLateBinding.LateCall(NodeAccessor.GetCells(NewNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, True)
                            If copyBack(0) Then
                                idMaster = CType(callArgs(0), String)
                            End If
                        End If

                        ' Looked-up constants take the place of the two dt values used in the
                        ' other branch.
                        NewLateBinding.LateCall(NodeAccessor.GetCells(NewNode), Nothing, ManifestDataHolder.GetString2(218048), New Object() {EnumLookup.GetInt(444224)}, Nothing, Nothing, Nothing, True)
                        NewLateBinding.LateCall(NodeAccessor.GetCells(NewNode), Nothing, ManifestDataHolder.GetString2(218048), New Object() {EnumLookup.GetInt(444240)}, Nothing, Nothing, Nothing, True)

                        callArgs = New Object() {kddr}
                        copyBack = New Boolean() {True}
                        NewLateBinding.LateCall(NodeAccessor.GetCells(NewNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, True)
                        If copyBack(0) Then
                            kddr = CType(callArgs(0), String)
                        End If

                        callArgs = New Object() {r(ManifestDataHolder.GetString2(128439))}
                        copyBack = New Boolean() {True}
                        NewLateBinding.LateCall(NodeAccessor.GetCells(NewNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, True)
                        If copyBack(0) Then
                            r(ManifestDataHolder.GetString2(128439)) = callArgs(0)
                        End If

                        callArgs = New Object() {r(ManifestDataHolder.GetString2(219702))}
                        copyBack = New Boolean() {True}
                        NewLateBinding.LateCall(NodeAccessor.GetCells(NewNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, True)
                        If copyBack(0) Then
                            r(ManifestDataHolder.GetString2(219702)) = callArgs(0)
                        End If

                        callArgs = New Object() {idMaster}
                        copyBack = New Boolean() {True}
                        NewLateBinding.LateCall(NodeAccessor.GetCells(NewNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, True)
                        If copyBack(0) Then
                            idMaster = CType(callArgs(0), String)
                        End If

                        ' A constant replaces the dt value that is the last call in the other
                        ' branch.
                        NewLateBinding.LateCall(NodeAccessor.GetCells(NewNode), Nothing, ManifestDataHolder.GetString2(32923), New Object() {EnumLookup.GetInt(444384)}, Nothing, Nothing, Nothing, True)

                        ' The text is always cleaned from the node's own cell here, since there is
                        ' no dt to take it from.
                        NewNode.Cells(EnumLookup.GetInt(444392)).Value = StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(NewNode.Cells(EnumLookup.GetInt(444396)).Value)), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), "")
                    End If

                    ' UpdateNodeSummary runs after every cell is filled and before the node's key
                    ' is read for the lookups below.
                    UpdateNodeSummary(NewNode)

                    ' A key that already maps to a non-Nothing value is not added again, so the
                    ' first node seen with a given key keeps its index path.
                    If _conceptNodes(KeyConverter.ToKey(NodeAccessor.GetCells(NewNode)(EnumLookup.GetInt(444416)))) Is Nothing Then
                        _conceptNodes.Add(KeyConverter.ToKey(NodeAccessor.GetCells(NewNode)(EnumLookup.GetInt(444428))), tgv_Taxonomy.FullIndexPath(NewNode))
                    End If

                    ' Every matching row's numeric column is added to the cell, starting from
                    ' whatever the cell already holds. For example, a cell holding 0 and rows of
                    ' 100 and 50.5 end at 150.5.
                    For Each id As DataRow In _dataSet.Tables(ManifestDataHolder.GetString2(12130)).Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(NodeAccessor.GetCells(NewNode)(EnumLookup.GetInt(444440))) & ManifestDataHolder.GetString2(21329) & AppSettings.Original)
                        NewNode.Cells(EnumLookup.GetInt(444448)).Value = AppHelpers.DoubleConverter.ToDouble(NewNode.Cells(EnumLookup.GetInt(444452)).Value) + AppHelpers.DoubleConverter.ToDouble(id(ManifestDataHolder.GetString2(21383)))
                    Next
                    ' The cell is reformatted only when at least one row matched. With no match,
                    ' the cell keeps its value unformatted.
                    If _dataSet.Tables(ManifestDataHolder.GetString2(12130)).Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(NodeAccessor.GetCells(NewNode)(EnumLookup.GetInt(444468))) & ManifestDataHolder.GetString2(21329) & AppSettings.Original).Length > EnumLookup.GetInt(444472) Then
                        NewNode.Cells(EnumLookup.GetInt(444476)).Value = FormatDefaultValue(AppHelpers.StringConverter.ToText(NewNode.Cells(EnumLookup.GetInt(444480)).Value))
                    End If

                    ' This is the same summation as above, matched against AppSettings.Current
                    ' instead of AppSettings.Original, into a different cell.
                    For Each lv As DataRow In _dataSet.Tables(ManifestDataHolder.GetString2(12130)).Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(NodeAccessor.GetCells(NewNode)(EnumLookup.GetInt(444492))) & ManifestDataHolder.GetString2(21329) & AppSettings.Current)
                        NewNode.Cells(EnumLookup.GetInt(444500)).Value = AppHelpers.DoubleConverter.ToDouble(NewNode.Cells(EnumLookup.GetInt(444504)).Value) + AppHelpers.DoubleConverter.ToDouble(lv(ManifestDataHolder.GetString2(21383)))
                    Next
                    If _dataSet.Tables(ManifestDataHolder.GetString2(12130)).Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(NodeAccessor.GetCells(NewNode)(EnumLookup.GetInt(444520))) & ManifestDataHolder.GetString2(21329) & AppSettings.Current).Length > EnumLookup.GetInt(444524) Then
                        NewNode.Cells(EnumLookup.GetInt(444528)).Value = FormatDefaultValue(AppHelpers.StringConverter.ToText(NewNode.Cells(EnumLookup.GetInt(444532)).Value))
                    End If

                    ' _rowCounter is a form field that keeps increasing across the whole
                    ' recursion. Its new value is both this row's number and the count handed to
                    ' the children, which links each child row to its parent.
                    _rowCounter += EnumLookup.GetInt(444536)
                    ' The values are given in the column order of _dataTable, so reordering them
                    ' or adding one must match that table's schema.
                    Dim newRow As DataRow = _dataTable.Rows.Add(_rowCounter,
                                                                AppHelpers.DoubleConverter.ToDouble(r(ManifestDataHolder.GetString2(26016))),
                                                                count,
                                                                AppHelpers.DoubleConverter.ToDouble(r(ManifestDataHolder.GetString2(128536))),
                                                                r(ManifestDataHolder.GetString2(21130)),
                                                                r(ManifestDataHolder.GetString2(128399)),
                                                                r(ManifestDataHolder.GetString2(28060)),
                                                                NodeAccessor.GetCells(NewNode)(EnumLookup.GetInt(444584)),
                                                                "",
                                                                indexR,
                                                                GoToiId,
                                                                NumberConverter.Format(SessionState.Clean(NewNode.Cells(EnumLookup.GetInt(444604)).Value)))
                    ' Accepting changes after each add leaves the row Unchanged, so later change
                    ' tracking does not see rows created by this load as pending edits.
                    TableChangesAccepter.AcceptChanges(_dataTable)

                    ' Recursion is depth-first: a node's whole subtree is numbered before its next
                    ' sibling. For example, if a parent gets 5, its first child gets 6, that
                    ' child's child 7, and the parent's next sibling 8. The child rows are found
                    ' by this row's own id column, and the node's cell supplies their idMaster.
                    PopulateNodes(NewNode, IntConverter.ToInteger(r(ManifestDataHolder.GetString2(26016))), dtR, SessionState.Clean(NodeAccessor.GetCells(NewNode)(EnumLookup.GetInt(444616))), LivelloXBRL, _rowCounter, indexR, GoToiId)
                    If NewNode.HasChildren Then
                        ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(NewNode), NodeStyleColorProvider.CreateDefault())
                    End If
                Catch ex As Exception
                    ' The trace line carries the parent key and the full exception text, so the
                    ' row that failed can be found afterwards.
                    System.Diagnostics.Trace.TraceError("PopulateNodes: a row under key " & idN.ToString() & " was not fully loaded. " & ex.ToString())
                End Try
            Next

        End If

    End Sub
End Class
