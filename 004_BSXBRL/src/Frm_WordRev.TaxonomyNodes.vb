' Fills a TreeGridView taxonomy tree from a DataTable of parent-linked rows, and records a
' matching row in _resultTable for each node it adds. AddTaxonomyNodes calls itself once per added
' node. Each call passes that row's GetString2(26016) value as the next parentKey and the running
' RowCounter as the next parentRow, so the tree is built depth-first. Cell values are set through
' late-bound calls on node.Cells; when an argument comes back changed, it is written into the
' source row. The method also shares three fields with the rest of the form: NodeIndex, _nodePaths
' and _logBuilder.
Imports System.Text
Imports AdvancedDataGridView

Partial Public Class Frm_WordRev
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds, under parentNode, one node for each row of table whose GetString2(26021) column
    ''' matches parentKey, and then recurses into that node's own children. pathPrefix and extraInfo
    ''' pass unchanged down the whole recursion and are copied into each result row. parentRow is
    ''' the RowCounter value of the caller's row, so every result row points to its parent's row.
    ''' The method returns nothing; its output is the new tree nodes, new rows in _resultTable, and
    ''' entries in NodeIndex, _nodePaths and _logBuilder.
    ''' </summary>
    Private Sub AddTaxonomyNodes(parentNode As TreeGridNode, parentKey As Integer, table As DataTable, Optional parentRow As Integer = 0,
                         Optional pathPrefix As String = "", Optional extraInfo As String = "")
        ' Children are found with a filter that compares the GetString2(26021) column to the text
        ' of parentKey. When the match count is not above the GetInt(471612) threshold, the call
        ' does nothing, and this is where the recursion stops.
        If App.RowSelector2.Select(table, App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(26021), App.IndexFormatter.ToText(parentKey))).Length > App.ManifestKeyHolder.GetInt(471612) Then
            ' The same filter runs a second time here to get the matching rows themselves. Their
            ' order is whatever RowSelector2.Select returns.
            Dim childRows As DataRow() = App.RowSelector2.Select(table, App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(26021), App.IndexFormatter.ToText(parentKey)))
            ' Both the start index and the step come from ManifestKeyHolder, so which of the child
            ' rows get visited depends on those two values.
            For index As Integer = App.ManifestKeyHolder.GetInt(471616) To childRows.Length - 1 Step App.ManifestKeyHolder.GetInt(472376)
                Dim row As DataRow = childRows(index)
                ' Each row has its own Try. If one row fails, the error is logged, Recover is
                ' called, and the loop goes on to the next sibling; the parts already added for
                ' the failed row, such as its node, are left in place.
                Try
                    Dim callArgs As Object()
                    Dim copyBack As Boolean()
                    ' isSpecial begins as the GetInt(471620) flag. It controls two things later:
                    ' whether the original and current cells are filled, and whether a node left
                    ' without children is removed.
                    Dim isSpecial As Boolean = App.ManifestKeyHolder.GetInt(471620) <> 0
                    ' The row counts as a match when any one of eight substring tests passes. Six
                    ' of them test the normalized GetString2(79519) column, one tests
                    ' GetString2(128456) and one tests GetString2(388059). For five of the eight,
                    ' the search string is first passed through NormalizeKey. Because the tests
                    ' are joined with Or rather than OrElse, all eight are evaluated every time.
                    If App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(129509)) Or
                       App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(158501)) Or
                       App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(79519)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(135311))) Or
                       App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(79519)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(135176))) Or
                       App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(79519)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(158534))) Or
                       App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(79519)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(158565))) Or
                       App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(128456)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(12221))) Or
                       App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(388059)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(98544))) Then
                        ' A matching row takes the GetInt(471624) value for isSpecial.
                        isSpecial = App.ManifestKeyHolder.GetInt(471624) <> 0
                        ' For a matching row, the code looks in the GetString2(26277) table of
                        ' _dataSet for rows whose GetString2(26326) column equals this row's
                        ' GetString2(26016) value.
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(Me._dataSet), App.ManifestDataHolder.GetString2(26277)),
                                  App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(26326), App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(26016))))))).Length = 0 Then
                            ' If no such row exists, the row is skipped before any node is
                            ' created. Because the recursion never runs for it, none of its
                            ' descendants appear in the tree either.
                            Continue For
                        End If
                    End If

                    ' The new node is created from an array sized by GetInt(471628). Only the
                    ' GetInt(471632) slot is filled, with the row's GetString2(21130) value; every
                    ' other cell starts out as Nothing.
                    Dim cellValues As Object() = New Object(App.ManifestKeyHolder.GetInt(471628) - 1) {}
                    cellValues(App.ManifestKeyHolder.GetInt(471632)) = App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(21130))
                    Dim addedNode As TreeGridNode = parentNode.Nodes.Add(cellValues)
                    ' The node used from here on is read back from parentNode.Nodes, at an index
                    ' measured back from the end of the collection by GetInt(471636). It is not
                    ' taken from addedNode.
                    Dim node As TreeGridNode = parentNode.Nodes(parentNode.Nodes.Count - App.ManifestKeyHolder.GetInt(471636))
                    ' A fresh style object from ListFactory.CreateStyle becomes the node's Tag.
                    App.NodeTagSetter.SetTag(node, App.ListFactory.CreateStyle())

                    ' This is the late-binding pattern used throughout the method. One slot of
                    ' callArgs gets a value, one copyBack flag is set, and the GetString2(218048)
                    ' member is called on node.Cells. If the flag comes back set, the value that
                    ' was passed has changed and is written back into the row.
                    callArgs = New Object(App.ManifestKeyHolder.GetInt(471640) - 1) {}
                    callArgs(App.ManifestKeyHolder.GetInt(471644)) = App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(26016))
                    copyBack = New Boolean(App.ManifestKeyHolder.GetInt(471648) - 1) {}
                    copyBack(App.ManifestKeyHolder.GetInt(471652)) = App.ManifestKeyHolder.GetInt(471656) <> 0
                    App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(471660) <> 0)
                    If copyBack(App.ManifestKeyHolder.GetInt(471664)) Then
                        App.RowValueWriter.SetRowValue(row, App.ManifestDataHolder.GetString2(26016), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(471668)))))
                    End If

                    ' nodePath is taken after the node has been added and its first cell filled,
                    ' because FullPath depends on where the node sits in tgv_Taxonomy.
                    Dim nodePath As String = tgv_Taxonomy.FullPath(node, "")
                    ' The node's path is looked up in the GetString2(218055) table. The three-part
                    ' filter combines the GetString2(218078) column, nodePath and
                    ' GetString2(12688). When the match count is above GetInt(471672), the row
                    ' takes the branch that uses matchRow.
                    If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(Me._dataSet), App.ManifestDataHolder.GetString2(218055)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(218078), App.SessionState.ToStr(nodePath), App.ManifestDataHolder.GetString2(12688))).
                        Length > App.ManifestKeyHolder.GetInt(471672) Then
                        ' matchRow is one row picked from the same lookup. It supplies the two
                        ' numbers formatted below.
                        Dim matchRow As DataRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(Me._dataSet), App.ManifestDataHolder.GetString2(218055)),
                                        App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(218078), App.SessionState.ToStr(nodePath), App.ManifestDataHolder.GetString2(12688)))(App.ManifestKeyHolder.GetInt(471676))
                        ' The GetString2(218176) value is sorted into three cases. When its
                        ' normalized text equals GetString2(218199), a fixed replacement is sent
                        ' instead. When it equals GetString2(218215), a different fixed
                        ' replacement is sent. Any other value is sent as it is, with copy-back.
                        ' Every case uses the GetString2(32923) member. Case sensitivity is set by
                        ' the GetInt(471680) flag.
                        If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218199),
                                  App.ManifestKeyHolder.GetInt(471680) <> 0) = 0 Then
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(471684) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(471688)) = App.ManifestDataHolder.GetString2(218210)
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(471692) <> 0)
                        Else
                            If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218215),
                                      App.ManifestKeyHolder.GetInt(471696) <> 0) = 0 Then
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(471700) - 1) {}
                                callArgs(App.ManifestKeyHolder.GetInt(471704)) = App.ManifestDataHolder.GetString2(218228)
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(471708) <> 0)
                            Else
                                ' This is the fallback case. The raw column value is sent, and if
                                ' the callee changes it, the change is stored in the row's
                                ' GetString2(218176) column.
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(471712) - 1) {}
                                callArgs(App.ManifestKeyHolder.GetInt(471716)) = App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(App.ManifestKeyHolder.GetInt(471720) - 1) {}
                                copyBack(App.ManifestKeyHolder.GetInt(471724)) = App.ManifestKeyHolder.GetInt(471728) <> 0
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(471732) <> 0)
                                If copyBack(App.ManifestKeyHolder.GetInt(471736)) Then
                                    App.RowValueWriter.SetRowValue(row, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(471740)))))
                                End If
                            End If

                        End If
                        ' Two numeric columns of matchRow, GetString2(19812) and then
                        ' GetString2(21098), are cleaned, formatted by NumberConverter and sent in
                        ' that order. Their order matters here because GetString2(218048) is
                        ' called repeatedly, and each call may land on a different cell.
                        callArgs = New Object(App.ManifestKeyHolder.GetInt(471744) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(471748)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(matchRow, App.ManifestDataHolder.GetString2(19812)))))
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(471752) <> 0)

                        callArgs = New Object(App.ManifestKeyHolder.GetInt(471756) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(471760)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(matchRow, App.ManifestDataHolder.GetString2(21098)))))
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(471764) <> 0)

                        ' nodePath is sent with copy-back. If the callee changes it, the new value
                        ' is converted back to String and replaces nodePath. Nothing later in this
                        ' branch reads nodePath again.
                        callArgs = New Object(App.ManifestKeyHolder.GetInt(471768) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(471772)) = nodePath
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(471776) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(471780)) = App.ManifestKeyHolder.GetInt(471784) <> 0
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(471788) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(471792)) Then
                            nodePath = DirectCast(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(471796))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                        End If

                        ' The GetString2(128439) column is sent through GetString2(32923), and any
                        ' value copied back is written into the row.
                        callArgs = New Object(App.ManifestKeyHolder.GetInt(471800) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(471804)) = App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(128439))
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(471808) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(471812)) = App.ManifestKeyHolder.GetInt(471816) <> 0
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(471820) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(471824)) Then
                            App.RowValueWriter.SetRowValue(row, App.ManifestDataHolder.GetString2(128439), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(471828)))))
                        End If

                        ' The GetString2(219702) column follows the same GetString2(32923)
                        ' copy-back pattern.
                        callArgs = New Object(App.ManifestKeyHolder.GetInt(471832) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(471836)) = App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(219702))
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(471840) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(471844)) = App.ManifestKeyHolder.GetInt(471848) <> 0
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(471852) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(471856)) Then
                            App.RowValueWriter.SetRowValue(row, App.ManifestDataHolder.GetString2(219702), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(471860)))))
                        End If

                        ' GetString2(218176) is sent a second time, now through
                        ' GetString2(218048), so that column feeds both members. Any value copied
                        ' back from this call overwrites whatever the earlier call stored.
                        callArgs = New Object(App.ManifestKeyHolder.GetInt(471864) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(471868)) = App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(218176))
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(471872) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(471876)) = App.ManifestKeyHolder.GetInt(471880) <> 0
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(471884) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(471888)) Then
                            App.RowValueWriter.SetRowValue(row, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(471892)))))
                        End If

                        ' An empty string is the last value sent in this branch.
                        callArgs = New Object(App.ManifestKeyHolder.GetInt(471896) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(471900)) = ""
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(471904) <> 0)
                    Else
                        ' When the path has no match in GetString2(218055), the same three-way
                        ' handling of GetString2(218176) runs. Its case sensitivity comes from
                        ' GetInt(471908) instead.
                        If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218199),
                                      App.ManifestKeyHolder.GetInt(471908) <> 0) = 0 Then
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(471912) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(471916)) = App.ManifestDataHolder.GetString2(218210)
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(471920) <> 0)
                        Else
                            If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218215),
                                      App.ManifestKeyHolder.GetInt(471924) <> 0) = 0 Then
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(471928) - 1) {}
                                callArgs(App.ManifestKeyHolder.GetInt(471932)) = App.ManifestDataHolder.GetString2(218228)
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(471936) <> 0)
                            Else
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(471940) - 1) {}
                                callArgs(App.ManifestKeyHolder.GetInt(471944)) = App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(App.ManifestKeyHolder.GetInt(471948) - 1) {}
                                copyBack(App.ManifestKeyHolder.GetInt(471952)) = App.ManifestKeyHolder.GetInt(471956) <> 0
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(471960) <> 0)
                                If copyBack(App.ManifestKeyHolder.GetInt(471964)) Then
                                    App.RowValueWriter.SetRowValue(row, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(471968)))))
                                End If
                            End If

                        End If
                        ' With no matchRow to read from, the two values sent here are
                        ' GetInt(471980) and GetInt(471996), in place of the formatted numbers
                        ' used in the matched branch.
                        callArgs = New Object(App.ManifestKeyHolder.GetInt(471972) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(471976)) = App.ManifestKeyHolder.GetInt(471980)
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(471984) <> 0)

                        callArgs = New Object(App.ManifestKeyHolder.GetInt(471988) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(471992)) = App.ManifestKeyHolder.GetInt(471996)
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(472000) <> 0)

                        ' From here on, the order of the calls is the same as in the matched
                        ' branch: nodePath, then GetString2(128439), then GetString2(219702), then
                        ' GetString2(218176), then an empty string.
                        callArgs = New Object(App.ManifestKeyHolder.GetInt(472004) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(472008)) = nodePath
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(472012) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(472016)) = App.ManifestKeyHolder.GetInt(472020) <> 0
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(472024) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(472028)) Then
                            nodePath = DirectCast(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(472032))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                        End If

                        callArgs = New Object(App.ManifestKeyHolder.GetInt(472036) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(472040)) = App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(128439))
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(472044) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(472048)) = App.ManifestKeyHolder.GetInt(472052) <> 0
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(472056) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(472060)) Then
                            App.RowValueWriter.SetRowValue(row, App.ManifestDataHolder.GetString2(128439), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(472064)))))
                        End If

                        callArgs = New Object(App.ManifestKeyHolder.GetInt(472068) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(472072)) = App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(219702))
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(472076) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(472080)) = App.ManifestKeyHolder.GetInt(472084) <> 0
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(472088) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(472092)) Then
                            App.RowValueWriter.SetRowValue(row, App.ManifestDataHolder.GetString2(219702), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(472096)))))
                        End If

                        callArgs = New Object(App.ManifestKeyHolder.GetInt(472100) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(472104)) = App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(218176))
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(472108) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(472112)) = App.ManifestKeyHolder.GetInt(472116) <> 0
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(472120) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(472124)) Then
                            App.RowValueWriter.SetRowValue(row, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(472128)))))
                        End If

                        callArgs = New Object(App.ManifestKeyHolder.GetInt(472132) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(472136)) = ""
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(472140) <> 0)
                    End If

                    ' A node's value is read through a late-bound index on node.Cells, with the
                    ' index taken from GetInt(472152). That value becomes the key into NodeIndex.
                    Dim indexArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(472144) - 1) {}
                    indexArgs(App.ManifestKeyHolder.GetInt(472148)) = App.ManifestKeyHolder.GetInt(472152)
                    ' Only the first node to produce a given key is recorded in NodeIndex. A later
                    ' node with the same key leaves the stored FullIndexPath as it was.
                    If App.HashLookup.GetValue(NodeIndex, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(node), indexArgs, Nothing))) Is Nothing Then
                        indexArgs = New Object(App.ManifestKeyHolder.GetInt(472156) - 1) {}
                        indexArgs(App.ManifestKeyHolder.GetInt(472160)) = App.ManifestKeyHolder.GetInt(472164)
                        App.HashAdder.AddEntry(NodeIndex, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(node), indexArgs, Nothing)), tgv_Taxonomy.FullIndexPath(node))
                    End If

                    ' _nodePaths is keyed by the row's GetString2(26016) value and holds the
                    ' node's FullIndexPath. If the same value shows up a second time, the first
                    ' path is kept.
                    If App.HashLookup.GetValue(_nodePaths, App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(26016)))) Is Nothing Then
                        App.HashAdder.AddEntry(_nodePaths, App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(26016))), tgv_Taxonomy.FullIndexPath(node))
                    Else
                        ' In the duplicate case, a line is added to _logBuilder. It holds the
                        ' GetString2(26016) value, a separator, the row's GetString2(21130) value,
                        ' another separator, a cell of the parent node, and a closing string, in
                        ' that order. Reading node.Parent.Cells assumes the node has a parent.
                        App.TextAppender.Append(_logBuilder, App.StringJoiner2.Join(
                            App.StringJoiner2.Join(
                            App.StringJoiner2.Join(App.StringJoiner2.Join(App.StringJoiner2.Join(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(26016)), App.ManifestDataHolder.GetString2(43338)), App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(21130))),
                                    App.ManifestDataHolder.GetString2(43338)), App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(node.Parent.Cells, App.ManifestKeyHolder.GetInt(472168)))), App.ManifestDataHolder.GetString2(58765)))
                    End If
                    ' The original and current cells below are filled only when isSpecial is
                    ' False.
                    If isSpecial Then
                    Else
                        ' The original cell has its own Try, so a failed lookup only leaves that
                        ' cell blank and does not abandon the row.
                        Try
                            ' The cell is cleared first, so it stays empty when no original row
                            ' matches.
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(472172)), "")
                            indexArgs = New Object(App.ManifestKeyHolder.GetInt(472176) - 1) {}
                            indexArgs(App.ManifestKeyHolder.GetInt(472180)) = App.ManifestKeyHolder.GetInt(472184)
                            ' The GetString2(19827) table is searched using three things: the
                            ' GetString2(12716) column, the node value read through the
                            ' GetInt(472184) index, and GetString2(218233) paired with
                            ' AppSettings.Original.
                            If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(Me._dataSet), App.ManifestDataHolder.GetString2(19827)),
                                                       App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(12716),
                                                                                      App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(node), indexArgs, Nothing))),
                                                                                      App.ManifestDataHolder.GetString2(218233), App.AppSettings.Original)).Length >
                               App.ManifestKeyHolder.GetInt(472188) Then
                                indexArgs = New Object(App.ManifestKeyHolder.GetInt(472192) - 1) {}
                                indexArgs(App.ManifestKeyHolder.GetInt(472196)) = App.ManifestKeyHolder.GetInt(472200)
                                Dim originalRow As DataRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(Me._dataSet), App.ManifestDataHolder.GetString2(19827)),
                                                                                     App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(12716),
                                                                                                                    App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(node), indexArgs, Nothing))),
                                                                                                                    App.ManifestDataHolder.GetString2(218233), App.AppSettings.Original))(App.ManifestKeyHolder.GetInt(472204))
                                ' The text in the original row's GetString2(19943) column fills
                                ' the cell at GetInt(472208).
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(472208)),
                                        App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(originalRow, App.ManifestDataHolder.GetString2(19943))))))
                                ' The original row's GetString2(218258) text is written into
                                ' node.Cells through a late-bound indexed setter whose index is
                                ' GetInt(472220).
                                Dim setArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(472212) - 1) {}
                                setArgs(App.ManifestKeyHolder.GetInt(472216)) = App.ManifestKeyHolder.GetInt(472220)
                                setArgs(App.ManifestKeyHolder.GetInt(472224)) = App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(originalRow, App.ManifestDataHolder.GetString2(218258)))))
                                App.LateIndexSetter.SetItem(App.NodeAccessor.GetCells(node), setArgs, Nothing, App.ManifestKeyHolder.GetInt(472228) <> 0, App.ManifestKeyHolder.GetInt(472232) <> 0)
                            End If
                        Catch ex As Exception
                            ' The failure is logged and Recover is called here, so the row carries
                            ' on to the current-value lookup.
                            App.ErrorLogger.LogException(ex)
                            App.ErrorHandler.Recover()
                        End Try

                        ' This block repeats the one above, but filters with AppSettings.Current.
                        ' It writes to the cell at GetInt(472272) and the index at GetInt(472284).
                        Try
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(472236)), "")
                            indexArgs = New Object(App.ManifestKeyHolder.GetInt(472240) - 1) {}
                            indexArgs(App.ManifestKeyHolder.GetInt(472244)) = App.ManifestKeyHolder.GetInt(472248)
                            If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(Me._dataSet), App.ManifestDataHolder.GetString2(19827)),
                                                       App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(12716),
                                                                                      App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(node), indexArgs, Nothing))),
                                                                                      App.ManifestDataHolder.GetString2(218233), App.AppSettings.Current)).Length >
                               App.ManifestKeyHolder.GetInt(472252) Then
                                indexArgs = New Object(App.ManifestKeyHolder.GetInt(472256) - 1) {}
                                indexArgs(App.ManifestKeyHolder.GetInt(472260)) = App.ManifestKeyHolder.GetInt(472264)
                                Dim currentRow As DataRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(Me._dataSet), App.ManifestDataHolder.GetString2(19827)),
                                                                                    App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(12716),
                                                                                                                   App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(node), indexArgs, Nothing))),
                                                                                                                   App.ManifestDataHolder.GetString2(218233), App.AppSettings.Current))(App.ManifestKeyHolder.GetInt(472268))
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(472272)),
                                        App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(currentRow, App.ManifestDataHolder.GetString2(19943))))))
                                Dim setArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(472276) - 1) {}
                                setArgs(App.ManifestKeyHolder.GetInt(472280)) = App.ManifestKeyHolder.GetInt(472284)
                                setArgs(App.ManifestKeyHolder.GetInt(472288)) = App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(currentRow, App.ManifestDataHolder.GetString2(218258)))))
                                App.LateIndexSetter.SetItem(App.NodeAccessor.GetCells(node), setArgs, Nothing, App.ManifestKeyHolder.GetInt(472292) <> 0, App.ManifestKeyHolder.GetInt(472296) <> 0)
                            End If
                        Catch ex As Exception
                            App.ErrorLogger.LogException(ex)
                            App.ErrorHandler.Recover()
                        End Try
                    End If
                    ' RowCounter goes up by GetInt(472300) before it is stored. The same value is
                    ' passed to the recursive call as parentRow, so child rows point back to this
                    ' row.
                    RowCounter += App.ManifestKeyHolder.GetInt(472300)
                    ' The result row is built in the column order set by the ManifestKeyHolder
                    ' indexes. It starts with the counter, the GetString2(26016) value converted
                    ' to Double, and parentRow.
                    Dim rowValues As Object() = New Object(App.ManifestKeyHolder.GetInt(472304) - 1) {}
                    rowValues(App.ManifestKeyHolder.GetInt(472308)) = RowCounter
                    ' Converting to Double means a key column value that is not numeric throws
                    ' here. That ends the row in the outer Catch, before its result row is added
                    ' or any recursion happens.
                    rowValues(App.ManifestKeyHolder.GetInt(472312)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(26016))))
                    rowValues(App.ManifestKeyHolder.GetInt(472316)) = parentRow
                    rowValues(App.ManifestKeyHolder.GetInt(472320)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(128536))))
                    rowValues(App.ManifestKeyHolder.GetInt(472324)) = App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(21130))
                    rowValues(App.ManifestKeyHolder.GetInt(472328)) = App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(128399))
                    rowValues(App.ManifestKeyHolder.GetInt(472332)) = App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(28060))
                    indexArgs = New Object(App.ManifestKeyHolder.GetInt(472340) - 1) {}
                    indexArgs(App.ManifestKeyHolder.GetInt(472344)) = App.ManifestKeyHolder.GetInt(472348)
                    ' One slot holds the node value read back through the late-bound index, so the
                    ' result row carries the value that ended up in the cell, not the one from the
                    ' source row.
                    rowValues(App.ManifestKeyHolder.GetInt(472336)) = App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(node), indexArgs, Nothing)
                    ' pathPrefix and extraInfo are copied as they came in. An empty string fills
                    ' the slot between them.
                    rowValues(App.ManifestKeyHolder.GetInt(472352)) = pathPrefix
                    rowValues(App.ManifestKeyHolder.GetInt(472356)) = ""
                    rowValues(App.ManifestKeyHolder.GetInt(472360)) = extraInfo
                    rowValues(App.ManifestKeyHolder.GetInt(472364)) = App.ManifestKeyHolder.GetInt(472368)
                    ' The row is added to _resultTable. Its last slot holds GetInt(472368).
                    App.RowAdder.AddRow(App.RowCollectionProvider.GetRows(Me._resultTable), rowValues)
                    ' The cell at GetInt(472372) gets pathPrefix combined with GetString2(59025)
                    ' through FilterBuilder.BuildFilter, followed by the row's GetString2(21130)
                    ' value.
                    App.CellSetter.SetValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(472372)),
                            App.StringJoiner2.Join(App.FilterBuilder.BuildFilter(pathPrefix, App.ManifestDataHolder.GetString2(59025)), App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(21130))))
                    ' The changes to _resultTable are accepted after each row is added, before any
                    ' child rows are added.
                    App.TableChangesAccepter.AcceptChanges(Me._resultTable)
                    ' Recursion step. For a row whose GetString2(26016) column holds 12, the next
                    ' call looks for rows whose GetString2(26021) column matches the text of 12,
                    ' and it receives the counter just stored as its parentRow.
                    AddTaxonomyNodes(node, App.IntConverter.ToInteger(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(26016))), table, Me.RowCounter, pathPrefix, extraInfo)
                    ' HasChildren is checked only after the recursion returns, so it reflects the
                    ' children actually kept, including any removed further down.
                    If node.HasChildren Then
                        ' A node that has children gets a style through ChildNodeAdder, built from
                        ' its default cell style and NodeStyleColorProvider.CreateDefault().
                        App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(node), App.NodeStyleColorProvider.CreateDefault())
                    Else
                        ' A special node with no children is taken out of the tree. Its result
                        ' row, its _nodePaths entry and its NodeIndex entry are left in place.
                        If isSpecial Then
                            parentNode.Nodes.Remove(node)
                        End If
                    End If
                Catch ex As Exception
                    ' The outer handler catches anything thrown by this row's steps, including
                    ' errors that come up out of its recursive call.
                    App.ErrorLogger.LogException(ex)
                    App.ErrorHandler.Recover()
                End Try
            Next
        End If

    End Sub
End Class
