' PopulateTree recursively fills an AdvancedDataGridView tree grid from a DataTable of elements.
' Each call picks the child rows of one parent row and drops rows that don't fit the chosen period
' or the standalone report nature. For each remaining row it appends a node, fills its cells from
' a setting value or from tables in _dataSet, styles it, and then recurses into that node. Along
' the way it records entries in CheckDt and dtRec, which the form shares. GetParentGridNode walks
' node Tags to find a related node, and HandleDoWork runs LoadReportAndTree on the UI thread for
' the bgw_FillTree worker.
Imports AdvancedDataGridView

Partial Public Class frm_GenerateXml2011
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Adds under pNode one node per child of dr, then recurses into each one, so a single call
    ''' builds the whole subtree. Typ chooses which column of datatabTree is matched against dr's
    ''' EName, and it defaults to "SubItem". Recursion stops at a row whose filter selects nothing,
    ''' because Select then returns an empty array and the loop body never runs.
    ''' </summary>
    Public Sub PopulateTree(ByVal dr As DataRow, ByVal pNode As TreeGridNode, ByVal datatabTree As DataTable, Optional Typ As String = "SubItem")

        Dim strToLoadChildItem As String = ""

        ' The filter is a DataTable.Select expression that compares one column with the parent's
        ' EName.
        If Typ = "SubItem" Then

            ' Under the DORRALIO header, SubItem children are matched on EName itself instead
            ' of ESubItem.
            If AppHelpers.TextNormalizer.Normalize(AppHelpers.AppSettings.HeaderText) = AppHelpers.TextNormalizer.NormalizeKey("DORRALIO") Then
                strToLoadChildItem = "[EName]='" & dr("EName") & "'"
            Else
                strToLoadChildItem = "[ESubItem]='" & dr("EName") & "'"
            End If
        ElseIf Typ = "elementId" Then

            ' "elementId" compares the parent column, not a column named elementId; for EName "A1"
            ' the filter is [parent]='A1'.
            strToLoadChildItem = "[parent]='" & dr("EName") & "'"

        Else
            ' Any other Typ is used directly as the column name, so Typ "Role" with EName "R1"
            ' gives [Role]='R1'.
            strToLoadChildItem = "[" & Typ & "]='" & dr("EName") & "'"
        End If


        ' SubItem and Role children are sorted by elementId and all others by OrderID, and nodes
        ' are added in that order.
        Dim dr1() As DataRow = datatabTree.Select(strToLoadChildItem, IIf(Typ = "SubItem" Or Typ = "Role", "elementId", "OrderID"))

        For ir As Integer = 0 To dr1.Length - 1
            Dim row As DataRow = dr1(ir)

            ' With the period combo set to "Instant", rows whose normalized EName equals either of
            ' two manifest names are skipped together with their whole subtree.
            If Not (WebCombo1.gText = "Instant" And
                    (AppHelpers.TextNormalizer.Normalize(CStr(row("EName"))) = AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(116120)) Or
                     AppHelpers.TextNormalizer.Normalize(CStr(row("EName"))) = AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(635385)))) Then

                ' With "Duration", three names are excluded in the same way, one of them
                ' D-Consolidate-SingleRemark.
                If Not (WebCombo1.gText = "Duration" And
                        (AppHelpers.TextNormalizer.Normalize(CStr(row("EName"))) = AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(116083)) Or
                         AppHelpers.TextNormalizer.Normalize(CStr(row("EName"))) = AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(634528)) Or
                         AppHelpers.TextNormalizer.Normalize(CStr(row("EName"))) = AppHelpers.TextNormalizer.NormalizeKey("D-Consolidate-SingleRemark"))) Then

                    ' For a standalone report, consolidated-only rows are dropped by exact,
                    ' case-sensitive EName comparison, unlike the normalized checks above.
                    If NatureOfReportStandaloneConsolidated = "Standalone" Then
                        If CStr(row("EName")) = "D-Consolidate" _
                            Or CStr(row("EName")) = "I-Consolidate" _
                                Or CStr(row("EName")) = "D-Consolidate-SingleRemark" _
                                    Or CStr(row("EName")) = "I-Consolidate-SingleRemark-NoCY" _
                                        Or CStr(row("EName")) = "I-Consolidate-SingleRemark-WithCY" _
                                            Or CStr(row("EName")) = AppHelpers.ManifestDataHolder.GetString2(424761) _
                                                Or CStr(row("EName")) = AppHelpers.ManifestDataHolder.GetString2(424673) _
                                                    Or CStr(row("EName")) = "I-Consolidate-SingleRemark" _
                                                        Or CStr(row("EName")) = "NoItem" _
                                                            Or CStr(row("EName")) = AppHelpers.ManifestDataHolder.GetString2(634288) Then
                            ' Continue For skips both the node and all of its descendants.
                            Continue For
                        End If
                    End If

                    ' The Root row never becomes a node, and nothing under it is expanded from
                    ' this row.
                    If AppHelpers.TextNormalizer.Normalize(row("EName")) <> AppHelpers.TextNormalizer.NormalizeKey("Root") Then

                        Dim blnHasUnderscore As Boolean = AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(row("EName")), AppHelpers.TextNormalizer.NormalizeKey("_"))

                        ' A non-empty setting value takes priority, and only an empty result falls
                        ' through to the _dataSet lookups below.
                        Dim settingValue As String = GetSettingValue(row("EName"))

                        ' The outer Try covers node creation, the CheckDt entry and the recursion,
                        ' so a failure shows a message box and the loop moves on to the next row.
                        Try

                            Dim xz As TreeGridNode = pNode.Nodes.Add("")

                            ' fe is the node just appended, which is always the last entry in
                            ' pNode.Nodes.
                            Dim fe As TreeGridNode = pNode.Nodes(pNode.Nodes.Count - 1)
                            Dim f As TreeNode
                            f = New TreeNode()

                            ' If this Add throws, the empty node appended above stays in the grid
                            ' and the row gets no cells or children.
                            CheckDt.Add(Val(row("srNo")), CStr(row("EName")))

                            Dim label As String = CStr(TrimAfterMarker(row("CalculationLabel")))

                            ' The Tag is a three-item ArrayList: srNo at position 0, then two
                            ' further row columns. Later code reads these positions by EnumLookup
                            ' index, so their order must not change.
                            fe.Tag = New ArrayList
                            fe.Tag.Add(row("srNo"))
                            fe.Tag.Add(CStr(AppHelpers.SessionState.Clean(row(AppHelpers.ManifestDataHolder.GetString2(19681)))))
                            fe.Tag.Add(row(AppHelpers.ManifestDataHolder.GetString2(46484)))

                            Dim NodeIndex As Integer = 0

                            ' The inner Try swallows cell-filling errors, so the node keeps
                            ' whatever cells were already set and is still recursed into.
                            Try
                                fe.Cells(0).Value = label
                                fe.Cells(1).Value = CStr(row("etype"))
                                fe.Cells(2).Value = CStr(row("EName"))

                                If settingValue <> "" Then

                                    ' Under the DORRALIO header this one element never
                                    ' receives its setting value.
                                    If Not (CStr(AppHelpers.TextNormalizer.Normalize(row("EName"))) = CStr(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(634528))) And
                                            AppHelpers.TextNormalizer.Normalize(AppHelpers.AppSettings.HeaderText) = AppHelpers.TextNormalizer.NormalizeKey("DORRALIO")) Then
                                        fe.Cells(AppHelpers.EnumLookup.GetInt(596356)).Value = settingValue
                                    End If

                                Else

                                    ' Dataset branch: if a table in _dataSet has rows for this
                                    ' node's Tag key, values are copied from it for the Current
                                    ' and Original periods; otherwise values are summed from two
                                    ' other tables.
                                    If _dataSet.Tables(AppHelpers.EnumLookup.GetInt(596360)).Select(AppHelpers.ManifestDataHolder.GetString2(43199) & fe.Tag(AppHelpers.EnumLookup.GetInt(596372))).Length > 0 Then

                                        Dim blnFound As Boolean = False

                                        ' blnFound becomes True when the row's cleaned column
                                        ' contains the chosen _columnIndexes entry. An empty
                                        ' _columnIndexes leaves it False, and the Current-period
                                        ' copy is then skipped.
                                        For ar As Integer = 0 To _columnIndexes.Count - 1
                                            If AppHelpers.StringMatcher.Contains(CStr(AppHelpers.SessionState.Clean(row(AppHelpers.ManifestDataHolder.GetString2(45505)))), _columnIndexes(AppHelpers.EnumLookup.GetInt(596392))) Then
                                                blnFound = True
                                            End If
                                        Next

                                        If blnFound Then

                                            ' The filter is the Tag key followed by a suffix and
                                            ' AppSettings.Current, and the copy runs only when at
                                            ' least one row matches.
                                            If _dataSet.Tables(AppHelpers.EnumLookup.GetInt(596404)).Select(AppHelpers.ManifestDataHolder.GetString2(43199) & fe.Tag(AppHelpers.EnumLookup.GetInt(596416)) &
                                                                                                           AppHelpers.ManifestDataHolder.GetString2(635695) & AppHelpers.AppSettings.Current).Length > 0 Then

                                                ' When the cell's normalized text equals a marker
                                                ' string, the stored value is treated as a date
                                                ' number. It is converted with NumberToDate and
                                                ' written back as year, month and day joined by a
                                                ' separator.
                                                If AppHelpers.TextNormalizer.Normalize(CStr(AppHelpers.SessionState.Clean(fe.Cells(AppHelpers.EnumLookup.GetInt(596424)).Value))) = AppHelpers.ManifestDataHolder.GetString2(133362) Then

                                                    Dim currDate As DateTime = WebControlCS.UtilHelper.NumberToDate(CStr(AppHelpers.SessionState.Clean(
                                                        _dataSet.Tables(AppHelpers.EnumLookup.GetInt(596432)).Select(AppHelpers.ManifestDataHolder.GetString2(43199) & fe.Tag(AppHelpers.EnumLookup.GetInt(596444)) &
                                                                                                                    AppHelpers.ManifestDataHolder.GetString2(635695) & AppHelpers.AppSettings.Current)(AppHelpers.EnumLookup.GetInt(596448))(AppHelpers.ManifestDataHolder.GetString2(19943)))))

                                                    fe.Cells(AppHelpers.EnumLookup.GetInt(596452)).Value = Val(currDate.Year).ToString(AppHelpers.ManifestDataHolder.GetString2(150231)) &
                                                        AppHelpers.ManifestDataHolder.GetString2(6934) &
                                                        Val(currDate.Month).ToString(AppHelpers.ManifestDataHolder.GetString2(150242)) &
                                                        AppHelpers.ManifestDataHolder.GetString2(6934) &
                                                        Val(currDate.Day).ToString(AppHelpers.ManifestDataHolder.GetString2(150242))
                                                Else
                                                    ' Otherwise the cleaned stored value is copied as it
                                                    ' is from the first matching row.
                                                    fe.Cells(AppHelpers.EnumLookup.GetInt(596480)).Value = CStr(AppHelpers.SessionState.Clean(
                                                        _dataSet.Tables(AppHelpers.EnumLookup.GetInt(596484)).Select(AppHelpers.ManifestDataHolder.GetString2(43199) & fe.Tag(AppHelpers.EnumLookup.GetInt(596496)) &
                                                                                                                    AppHelpers.ManifestDataHolder.GetString2(635695) & AppHelpers.AppSettings.Current)(AppHelpers.EnumLookup.GetInt(596500))(AppHelpers.ManifestDataHolder.GetString2(19943))))
                                                End If

                                            End If

                                        End If

                                        ' The Original-period copy does not depend on blnFound and
                                        ' writes to its own cell, following the same date-or-text
                                        ' rule.
                                        If _dataSet.Tables(AppHelpers.EnumLookup.GetInt(596504)).Select(AppHelpers.ManifestDataHolder.GetString2(43199) & fe.Tag(AppHelpers.EnumLookup.GetInt(596516)) &
                                                                                                       AppHelpers.ManifestDataHolder.GetString2(635695) & AppHelpers.AppSettings.Original).Length > 0 Then

                                            If AppHelpers.TextNormalizer.Normalize(CStr(AppHelpers.SessionState.Clean(fe.Cells(AppHelpers.EnumLookup.GetInt(596524)).Value))) = AppHelpers.ManifestDataHolder.GetString2(133362) Then

                                                Dim prevDate As DateTime = WebControlCS.UtilHelper.NumberToDate(CStr(AppHelpers.SessionState.Clean(
                                                    _dataSet.Tables(AppHelpers.EnumLookup.GetInt(596532)).Select(AppHelpers.ManifestDataHolder.GetString2(43199) & fe.Tag(AppHelpers.EnumLookup.GetInt(596544)) &
                                                                                                                AppHelpers.ManifestDataHolder.GetString2(635695) & AppHelpers.AppSettings.Original)(AppHelpers.EnumLookup.GetInt(596548))(AppHelpers.ManifestDataHolder.GetString2(19943)))))

                                                fe.Cells(AppHelpers.EnumLookup.GetInt(596552)).Value = Val(prevDate.Year).ToString(AppHelpers.ManifestDataHolder.GetString2(150231)) &
                                                    AppHelpers.ManifestDataHolder.GetString2(6934) &
                                                    Val(prevDate.Month).ToString(AppHelpers.ManifestDataHolder.GetString2(150242)) &
                                                    AppHelpers.ManifestDataHolder.GetString2(6934) &
                                                    Val(prevDate.Day).ToString(AppHelpers.ManifestDataHolder.GetString2(150242))
                                            Else
                                                fe.Cells(AppHelpers.EnumLookup.GetInt(596580)).Value = CStr(AppHelpers.SessionState.Clean(
                                                    _dataSet.Tables(AppHelpers.EnumLookup.GetInt(596584)).Select(AppHelpers.ManifestDataHolder.GetString2(43199) & fe.Tag(AppHelpers.EnumLookup.GetInt(596596)) &
                                                                                                                AppHelpers.ManifestDataHolder.GetString2(635695) & AppHelpers.AppSettings.Original)(AppHelpers.EnumLookup.GetInt(596600))(AppHelpers.ManifestDataHolder.GetString2(19943))))
                                            End If

                                        End If

                                    Else

                                        ' Each matching row adds Val of a column to the cell's
                                        ' current formatted total, and NodeIndex counts the rows.
                                        ' If Format gives 0 for an empty cell, rows holding 10 and
                                        ' 5 leave 15 and NodeIndex 2.
                                        Dim matchRows() As DataRow = _dataSet.Tables(AppHelpers.EnumLookup.GetInt(596604)).Select(AppHelpers.ManifestDataHolder.GetString2(43199) & row("srNo"))
                                        Dim matchRow As DataRow
                                        For Each matchRow In matchRows
                                            NodeIndex = NodeIndex + 1
                                            fe.Cells(AppHelpers.EnumLookup.GetInt(596616)).Value = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(fe.Cells(AppHelpers.EnumLookup.GetInt(596620)).Value)) +
                                                Val(matchRow(AppHelpers.ManifestDataHolder.GetString2(43218)))
                                        Next

                                        ' A second table is summed the same way into another cell,
                                        ' and NodeIndex keeps counting across both loops.
                                        Dim otherRows() As DataRow = _dataSet.Tables(AppHelpers.EnumLookup.GetInt(596628)).Select(AppHelpers.ManifestDataHolder.GetString2(43199) & row("srNo"))
                                        For Each otherRow As DataRow In otherRows
                                            NodeIndex = NodeIndex + 1
                                            fe.Cells(AppHelpers.EnumLookup.GetInt(596640)).Value = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(fe.Cells(AppHelpers.EnumLookup.GetInt(596644)).Value)) +
                                                Val(otherRow(AppHelpers.ManifestDataHolder.GetString2(43218)))
                                        Next

                                        ' A dtRec summary row is added only when at least one row
                                        ' was summed from either table, and it carries both
                                        ' formatted totals.
                                        If NodeIndex > 0 Then
                                            dtRec.Rows.Add(Val(row(AppHelpers.ManifestDataHolder.GetString2(96981))),
                                                           row("EName"),
                                                           row("CalculationLabel"),
                                                           AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(fe.Cells(AppHelpers.EnumLookup.GetInt(596676)).Value)),
                                                           AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(fe.Cells(AppHelpers.EnumLookup.GetInt(596684)).Value)))
                                        End If

                                    End If

                                End If

                                ' The alignment of two cells changes unless a chosen cell holds a
                                ' marker value.
                                If AppHelpers.TextNormalizer.Normalize(CStr(fe.Cells(AppHelpers.EnumLookup.GetInt(596688)).Value)) <> AppHelpers.ManifestDataHolder.GetString2(129509) Then
                                    fe.Cells(AppHelpers.EnumLookup.GetInt(596696)).Style.Alignment = CType(AppHelpers.EnumLookup.GetInt(596700), DataGridViewContentAlignment)
                                    fe.Cells(AppHelpers.EnumLookup.GetInt(596704)).Style.Alignment = CType(AppHelpers.EnumLookup.GetInt(596708), DataGridViewContentAlignment)
                                End If

                                ' Nodes whose chosen cell contains a marker get their own image
                                ' and five tinted cells; otherwise the image is chosen from a row
                                ' column and then from a Tag entry.
                                If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(fe.Cells(AppHelpers.EnumLookup.GetInt(596712)).Value), AppHelpers.ManifestDataHolder.GetString2(297260)) Then
                                    fe.ImageIndex = AppHelpers.EnumLookup.GetInt(596716)
                                    fe.Cells(AppHelpers.EnumLookup.GetInt(596720)).Style.BackColor = System.Drawing.Color.FromArgb(AppHelpers.EnumLookup.GetInt(596724), AppHelpers.EnumLookup.GetInt(596728), AppHelpers.EnumLookup.GetInt(596732))
                                    fe.Cells(AppHelpers.EnumLookup.GetInt(596736)).Style.BackColor = System.Drawing.Color.FromArgb(AppHelpers.EnumLookup.GetInt(596740), AppHelpers.EnumLookup.GetInt(596744), AppHelpers.EnumLookup.GetInt(596748))
                                    fe.Cells(AppHelpers.EnumLookup.GetInt(596752)).Style.BackColor = System.Drawing.Color.FromArgb(AppHelpers.EnumLookup.GetInt(596756), AppHelpers.EnumLookup.GetInt(596760), AppHelpers.EnumLookup.GetInt(596764))
                                    fe.Cells(AppHelpers.EnumLookup.GetInt(596768)).Style.BackColor = System.Drawing.Color.FromArgb(AppHelpers.EnumLookup.GetInt(596772), AppHelpers.EnumLookup.GetInt(596776), AppHelpers.EnumLookup.GetInt(596780))
                                    fe.Cells(AppHelpers.EnumLookup.GetInt(596784)).Style.BackColor = System.Drawing.Color.FromArgb(AppHelpers.EnumLookup.GetInt(596788), AppHelpers.EnumLookup.GetInt(596792), AppHelpers.EnumLookup.GetInt(596796))
                                ElseIf AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(row(AppHelpers.ManifestDataHolder.GetString2(79502)))) = AppHelpers.ManifestDataHolder.GetString2(445756) Then
                                    fe.ImageIndex = AppHelpers.EnumLookup.GetInt(596804)
                                Else
                                    ' Val turns the Tag entry into a number, so a non-numeric
                                    ' entry counts as 0 in this comparison.
                                    If Val(fe.Tag(AppHelpers.EnumLookup.GetInt(596816))) = AppHelpers.EnumLookup.GetConstant(596820) Then
                                        fe.ImageIndex = AppHelpers.EnumLookup.GetInt(596828)
                                    Else
                                        fe.ImageIndex = AppHelpers.EnumLookup.GetInt(596832)
                                    End If
                                End If

                            Catch exCell As Exception

                            End Try

                            ' The recursion runs even if the inner Try swallowed a cell error, and
                            ' every level below the first uses the manifest-supplied Typ.
                            PopulateTree(row, fe, datatabTree, AppHelpers.ManifestDataHolder.GetString2(111948))

                        Catch ex As Exception

                            Dim x As DialogResult

                            x = MessageBox.Show(AppHelpers.ExceptionFormatter.FormatMessage(ex))

                        End Try

                    End If

                End If

            End If

        Next

    End Sub

    ''' <summary>
    ''' There are three cases. If the node's own Tag entry matches a constant, one of its children
    ''' is returned. If a second Tag entry matches another constant, the node itself is returned.
    ''' Otherwise the code climbs to the nearest ancestor whose Tag entry matches and returns it.
    ''' That last case requires such an ancestor to exist, since the climb reads current.Parent.Tag
    ''' on each step.
    ''' </summary>
    Private Function GetParentGridNode(ByVal node As TreeGridNode) As TreeGridNode
        Dim result As TreeGridNode

        If Val(node.Tag(AppHelpers.EnumLookup.GetInt(596848))) = AppHelpers.EnumLookup.GetConstant(596852) Then
            result = node.Nodes(AppHelpers.EnumLookup.GetInt(596860))
        Else
            Dim current As TreeGridNode = node
            If Val(current.Tag(AppHelpers.EnumLookup.GetInt(596872))) = AppHelpers.EnumLookup.GetConstant(596876) Then
                result = current
            Else
                Do Until Val(current.Parent.Tag(AppHelpers.EnumLookup.GetInt(596892))) = AppHelpers.EnumLookup.GetConstant(596896)
                    current = current.Parent
                Loop
                result = current.Parent
            End If
        End If

        Return result
    End Function

    Private Sub HandlePaint(sender As Object, e As PaintEventArgs)

    End Sub

    ''' <summary>
    ''' DoWork runs on a worker thread, so InvokeRequired is normally True. BeginInvoke then queues
    ''' LoadReportAndTree on the UI thread and returns at once, so the worker finishes before the
    ''' tree is loaded.
    ''' </summary>
    Private Sub HandleDoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgw_FillTree.DoWork

        Try

            If Me.InvokeRequired Then
                ' prevents the sender from locking up
                Dim r As IAsyncResult = Me.BeginInvoke(New DoProcess(AddressOf LoadReportAndTree))
            Else
                ' Invoke runs LoadReportAndTree synchronously and waits for it to finish.
                Me.Invoke(New DoProcess(AddressOf LoadReportAndTree))
            End If

        Catch ex As Exception

            ' The Try catches only exceptions raised here. After BeginInvoke, errors inside
            ' LoadReportAndTree appear on the UI thread instead.
            Dim x As DialogResult = MessageBox.Show(AppHelpers.ExceptionFormatter.FormatMessage(ex))

        End Try

    End Sub

    Private Sub HandleGeneralEvent(sender As Object, e As EventArgs)

    End Sub

End Class
