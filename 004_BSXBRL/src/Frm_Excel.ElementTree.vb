' Builds and shows a taxonomy element tree for the form's grid, and runs the block, document and
' report actions tied to its nodes, all reading the shared App.AppSettings.ExportData DataSet.
' LoadElementTree collects top-level ids into _indexList. BuildChildNodes then recurses through
' the same table to form ElementNode trees in _elementNodes, skipping single pass-through rows and
' borrowing the next _indexList entry when a level's child count matches a looked-up value.
' ShowContextMenuForNode must set _lastSearchText before calling LoadElementTree, and AddMenuItems
' turns the result into a nested menu. AddGridNodes turns it into grid rows, and LoadNodeCounts
' sums values into each row. SaveTreeNode deletes rows on the remote server, and ReloadTaxonomy2
' swaps the refreshed table into the DataSet so later Select calls see the change.
Partial Public Class Frm_Excel
    Inherits System.Windows.Forms.Form

#Region "XBRL"

    ''' <summary>
    ''' Delete entire blok
    ''' </summary>
    ''' <param name="cd"></param>
    ''' <remarks></remarks>
    Private Sub SaveTreeNode(ByVal cd As AdvancedDataGridView.TreeGridNode)
        Try
            ' Success needs both a positive affected-row count and an empty ConnectionStatus, and
            ' because And is used rather than AndAlso, both sides are always evaluated. Any other
            ' outcome shows ConnectionStatus as the message, and an exception ends the method with
            ' no message.
            If CInt(_remoteServer.ExecuteNonQueryNew(App.AppSettings.Connection, _
                                                    "DELETE FROM  DtsDataSetDetail  WHERE   BlockDef=" & App.SessionState.ToStr(cd.Tag(App.EnumLookup.GetInt(211792))) & "", _
                                                    App.AppSettings.ConnectionStatus, Nothing)) > 0 _
                And App.StringConverter2.AsString(App.AppSettings.ConnectionStatus) = "" Then
                ' Refreshes the in-memory copy before the confirmation, so the in-memory checks in
                ' HasLinkedRows and HasDependentRows read the post-delete rows.
                ReloadTaxonomy2()
                Dim ff As DialogResult = MessageBox.Show(App.ManifestDataHolder.GetString2(360930), App.ManifestDataHolder.GetString2(99458))
            Else
                Dim jf As DialogResult = MessageBox.Show(App.AppSettings.ConnectionStatus, App.ManifestDataHolder.GetString2(99458))
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ReloadTaxonomy2()
        Try
            Dim dt_datasetdetail As DataTable = New DataTable
            ' Reloads every detail row from the server ordered by order_, and the filled table
            ' then replaces the DataSet copy.
            _remoteServer.GetDataTable(App.AppSettings.Connection, _
                              "SELECT * FROM  DtsDataSetDetail   ORDER BY order_ ", _
                              App.AppSettings.ConnectionStatus, dt_datasetdetail, "DtsDataSetDetail")
            ' Remove runs before Add because a DataTableCollection will not hold two tables with
            ' the same name. If no table of that name exists, Remove throws and the catch leaves
            ' the DataSet without the refreshed table.
            App.AppSettings.ExportData.Tables.Remove("DtsDataSetDetail")
            App.AppSettings.ExportData.Tables.Add(dt_datasetdetail)
            App.TableCleaner.Clean(App.AppSettings.ExportData)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Haslı nodelerin kontrolünü yapar
    ''' </summary>
    ''' <param name="cd"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function HasLinkedRows(ByVal cd As AdvancedDataGridView.TreeGridNode) As Boolean
        Try
            ' Filters the in-memory detail table rather than the server, so the answer is only as
            ' fresh as the last ReloadTaxonomy2. The BlockDef value is quoted as a string literal
            ' in the filter expression, and a missing table or a bad filter yields False.
            If App.AppSettings.ExportData.Tables("DtsDataSetDetail").Select( _
                                "BlockDef='" & App.SessionState.ToStr(cd.Tag(App.EnumLookup.GetInt(211816))) & "'").Length > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function HasDependentRows(ByVal cd As AdvancedDataGridView.TreeGridNode) As Boolean
        Try
            ' Same test as HasLinkedRows, except that rows whose BlockType is MOD do not count, so
            ' a block holding only MOD rows returns False.
            If App.AppSettings.ExportData.Tables("DtsDataSetDetail").Select( _
                                "BlockDef='" & App.SessionState.ToStr(cd.Tag(App.EnumLookup.GetInt(211844))) & "'" _
                                   & " and BlockType not in ('MOD')").Length > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub OpenConditionalTags(ByVal _ELID As String)
        Try
            ' Finds the rows for the normalized element id. Each row may prompt a dialog, and a
            ' saved dialog recurses on that row's value, so prompts chain until no row qualifies
            ' or the user cancels or closes without saving.
            Dim dtt As DataRow() = App.AppSettings.ExportData.Tables(App.ManifestDataHolder.GetString2(361077)).Select( _
                App.ManifestDataHolder.GetString2(361088) & App.TextConverter.Normalize(_ELID) & App.ManifestDataHolder.GetString2(12688))
            If dtt.Length > 0 Then
                For Each dr As DataRow In dtt
                    Dim veri As String = App.SessionState.Clean(dr(App.ManifestDataHolder.GetString2(361113)))
                    ' A row qualifies when its value has no match in the second table, or when
                    ' another of its fields equals a fixed lookup string. Any other row is skipped
                    ' silently.
                    If App.AppSettings.ExportData.Tables(App.ManifestDataHolder.GetString2(19827)).Select( _
                            App.ManifestDataHolder.GetString2(12716) & App.SessionState.Clean(veri) & App.ManifestDataHolder.GetString2(12688)).Length = 0 Or _
                        App.SessionState.Clean(dr(App.ManifestDataHolder.GetString2(19812))) = App.ManifestDataHolder.GetString2(12221) Then
                        If MessageBox.Show(App.SessionState.Clean(dr(App.ManifestDataHolder.GetString2(304146))), "Kodların Aktarılması", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                            Dim kod As New Frm_ConditionalTags
                            kod.StartPosition = FormStartPosition.CenterScreen
                            kod.Text = App.SessionState.Clean(dr(App.ManifestDataHolder.GetString2(361155)))
                            kod.SendOption(veri, App.AppSettings.ExportData.Tables(App.ManifestDataHolder.GetString2(19827)))
                            Dim dgr As DialogResult = kod.ShowDialog()
                            ' _SaveFlg is read after ShowDialog returns. Only a saved dialog leads
                            ' to the next step, which uses this row's value as the element id for
                            ' a new lookup.
                            If kod._SaveFlg Then
                                OpenConditionalTags(CStr(dr(App.ManifestDataHolder.GetString2(361113))))
                            End If
                            kod.Dispose()
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ' Errors end only the current level's loop. A failure inside a recursive call is
            ' reported there, and the caller carries on with its next row.
            Dim em As DialogResult = MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub LoadElementTree()
        ' Both lists are rebuilt from scratch on every call, so any previous tree is discarded.
        _indexList = New ArrayList
        ' Scanning starts at entry 1, so entry 0 of _indexList is never used as a starting point
        ' here.
        Dim coo As Integer = 1
        _elementNodes = New List(Of ElementNode)
        Dim rowbh() As DataRow = _
            App.AppSettings.ExportData.Tables(App.ManifestDataHolder.GetString2(20559)).Select( _
                App.ManifestDataHolder.GetString2(26326) & _lastSearchText, App.ManifestDataHolder.GetString2(26335))
        ' Collects the id column of every row matching _lastSearchText into _indexList, in the
        ' given sort order. BuildChildNodes also reads this list through its cd argument.
        For i As Integer = 0 To rowbh.Length - 1
            Dim s As Integer = _indexList.Add(rowbh(i).Item(App.ManifestDataHolder.GetString2(26016)))
        Next
L201:
        ' Only the first entry from coo onward that yields rows is expanded, and later entries are
        ' reached only through the BuildChildNodes fallback. With fewer than two entries,
        ' _elementNodes stays empty. Example: with _indexList = 5, 9, 12, if 9 yields no rows, coo
        ' becomes 2 and 12 is tried.
        If coo < _indexList.Count Then
            Dim df As Integer = CInt(_indexList(coo))
L202:
            rowbh = _
            App.AppSettings.ExportData.Tables(App.ManifestDataHolder.GetString2(20559)).Select( _
                App.ManifestDataHolder.GetString2(26326) & df.ToString, App.ManifestDataHolder.GetString2(26335))
            If rowbh.Length = 0 Then
                coo += 1
                GoTo L201
            ElseIf rowbh.Length = 1 Then
                ' A single row whose formatted field equals 30 is treated as a pass-through. Its
                ' id replaces df and the query repeats one level down, so such rows never become
                ' nodes.
                If App.NumberConverter.Format(App.SessionState.Clean(rowbh(0).Item(App.ManifestDataHolder.GetString2(361178)))) = 30 Then
                    df = CInt(rowbh(0).Item(App.ManifestDataHolder.GetString2(26016)))
                    GoTo L202
                End If
            End If
            For k As Integer = 0 To rowbh.Length - 1
                Dim en As New ElementNode
                en.ElementName = CStr(rowbh(k).Item(App.ManifestDataHolder.GetString2(21130))).Replace(App.ManifestDataHolder.GetString2(28034), "")
                en.LabelName = CStr(rowbh(k).Item(App.ManifestDataHolder.GetString2(27604)))
                en.Id = CInt(rowbh(k).Item(App.ManifestDataHolder.GetString2(26016)))
                ' Order is the row's position in the sorted result. Roots get Indent 0 and a
                ' FullPath wrapped in the separator string on both sides, which child paths then
                ' extend.
                en.Order = k
                en.Indent = 0
                en.FullPath = CStr(App.ManifestDataHolder.GetString2(12799) & rowbh(k).Item(App.ManifestDataHolder.GetString2(21130)) & App.ManifestDataHolder.GetString2(12799))
                ' coo is passed so the children can fall back to the _indexList entry after the
                ' one this root came from.
                en.ChildNodes = BuildChildNodes(en, en.Id, coo)
                en.ParentNode = Nothing
                _elementNodes.Add(en)
            Next
        End If
    End Sub

    Private Sub LoadNodeCounts(ByVal node As AdvancedDataGridView.TreeGridNode)
        ' Sums a value column from the matching rows three times, once each for the Original,
        ' Current and ElapsedSeconds settings. The key joins this node's FullPath with a tag value
        ' of tgv_Taxonomy.CurrentNode, not of node, so a current node must be selected and the
        ' totals depend on it. node.Tag must already hold an ElementNode.
        Dim rows As DataRow() = App.AppSettings.ExportData.Tables(App.ManifestDataHolder.GetString2(12130)).Select( _
            App.ManifestDataHolder.GetString2(12716) & _
            (App.SessionState.ToStr(CType(node.Tag, ElementNode).FullPath) & CStr(tgv_Taxonomy.CurrentNode.Tag(App.EnumLookup.GetInt(211984)))).Replace(App.ManifestDataHolder.GetString2(330669), App.ManifestDataHolder.GetString2(12799)) & _
            App.ManifestDataHolder.GetString2(361197) & _
            App.SessionState.ToStr(_activeSheetName) & _
            App.ManifestDataHolder.GetString2(19918) & _
            App.AppSettings.Original)
        ' The cell is cleared first, and Val of an empty string is 0. So when the cleared, read
        ' and written cells are the same column, rows holding 3 and 4.5 leave 7.5, and with no
        ' rows the cell stays empty.
        node.Cells(App.EnumLookup.GetInt(212004)).Value = ""
        For i As Integer = 0 To rows.Length - 1
            Dim row As DataRow = rows(i)
            node.Cells(App.EnumLookup.GetInt(212016)).Value = Val(node.Cells(App.EnumLookup.GetInt(212020)).Value) + Val(row(App.ManifestDataHolder.GetString2(21383)))
        Next

        ' Same filter as above but ending in AppSettings.Current; the third pass below ends in
        ' ElapsedSeconds.
        rows = App.AppSettings.ExportData.Tables(App.ManifestDataHolder.GetString2(12130)).Select( _
            App.ManifestDataHolder.GetString2(12716) & _
            (App.SessionState.ToStr(CType(node.Tag, ElementNode).FullPath) & CStr(tgv_Taxonomy.CurrentNode.Tag(App.EnumLookup.GetInt(212048)))).Replace(App.ManifestDataHolder.GetString2(330669), App.ManifestDataHolder.GetString2(12799)) & _
            App.ManifestDataHolder.GetString2(361197) & _
            App.SessionState.ToStr(_activeSheetName) & _
            App.ManifestDataHolder.GetString2(19918) & _
            App.AppSettings.Current)
        node.Cells(App.EnumLookup.GetInt(212068)).Value = ""
        For j As Integer = 0 To rows.Length - 1
            Dim row As DataRow = rows(j)
            node.Cells(App.EnumLookup.GetInt(212080)).Value = Val(node.Cells(App.EnumLookup.GetInt(212084)).Value) + Val(row(App.ManifestDataHolder.GetString2(21383)))
        Next

        rows = App.AppSettings.ExportData.Tables(App.ManifestDataHolder.GetString2(12130)).Select( _
            App.ManifestDataHolder.GetString2(12716) & _
            (App.SessionState.ToStr(CType(node.Tag, ElementNode).FullPath) & CStr(tgv_Taxonomy.CurrentNode.Tag(App.EnumLookup.GetInt(212112)))).Replace(App.ManifestDataHolder.GetString2(330669), App.ManifestDataHolder.GetString2(12799)) & _
            App.ManifestDataHolder.GetString2(361197) & _
            App.SessionState.ToStr(_activeSheetName) & _
            App.ManifestDataHolder.GetString2(19918) & _
            App.AppSettings.ElapsedSeconds)
        node.Cells(App.EnumLookup.GetInt(212132)).Value = ""
        For k As Integer = 0 To rows.Length - 1
            Dim row As DataRow = rows(k)
            node.Cells(App.EnumLookup.GetInt(212144)).Value = Val(node.Cells(App.EnumLookup.GetInt(212148)).Value) + Val(row(App.ManifestDataHolder.GetString2(21383)))
        Next
    End Sub

    ''' <summary>
    ''' Returns the children of strpid as ElementNodes, each filled recursively. m_Node supplies
    ''' only Indent and FullPath, and cd is the _indexList position used for the fallback. Because
    ''' cd is ByVal, its increments stay local.
    ''' </summary>
    Private Function BuildChildNodes(ByVal m_Node As ElementNode, ByVal strpid As Integer, ByVal cd As Integer) As List(Of ElementNode)

        Dim ll As New List(Of ElementNode)
        Dim dt_def As DataRow()
        ' Descends while the query returns exactly one row whose formatted field equals the
        ' looked-up constant, replacing strpid with that row's id. The loop ends on zero rows,
        ' several rows, or a non-matching single row, which is then built normally.
        Do
            dt_def = _
                   App.AppSettings.ExportData.Tables(App.ManifestDataHolder.GetString2(20559)).Select( _
                    App.ManifestDataHolder.GetString2(26326) & strpid.ToString, App.ManifestDataHolder.GetString2(26335))
            If dt_def.Length <> 1 Then
                Exit Do
            End If
            If App.NumberConverter.Format(App.SessionState.Clean(dt_def(0).Item(App.ManifestDataHolder.GetString2(361178)))) <> App.EnumLookup.GetConstant(212164) Then
                Exit Do
            End If
            strpid = CInt(dt_def(0).Item(App.ManifestDataHolder.GetString2(26016)))
        Loop

        For i As Integer = 0 To dt_def.Length - 1
            Dim _ElementNode As New ElementNode
            _ElementNode.ElementName = CStr(dt_def(i).Item(App.ManifestDataHolder.GetString2(21130)).Replace(App.ManifestDataHolder.GetString2(28034), ""))
            _ElementNode.LabelName = CStr(dt_def(i).Item(App.ManifestDataHolder.GetString2(27604)))
            _ElementNode.Id = CInt(dt_def(i).Item(App.ManifestDataHolder.GetString2(26016)))
            _ElementNode.Order = i
            ' Indent is one deeper than the parent. FullPath appends the raw name column, not the
            ' cleaned ElementName, plus the separator, so a grandchild's path is the root path
            ' followed by each name and separator in turn.
            _ElementNode.Indent = m_Node.Indent + 1
            _ElementNode.FullPath = CStr(m_Node.FullPath & dt_def(i).Item(App.ManifestDataHolder.GetString2(21130)) & App.ManifestDataHolder.GetString2(12799))
            _ElementNode.ChildNodes = _
            BuildChildNodes(_ElementNode, _ElementNode.Id, cd)
            ' ParentNode is set after the recursive call, so a node's ParentNode is still Nothing
            ' while its own children are built; only Indent and FullPath are read there.
            _ElementNode.ParentNode = m_Node
            ll.Add(_ElementNode)
        Next
L2:
        ' Fallback: when the child count equals a looked-up value and a later _indexList entry
        ' exists, rows of the next entry are attached as this node's children. Example: cd = 1
        ' with _indexList = 5, 9, 12 reads entry 2, which is id 12.
        If ll.Count = App.EnumLookup.GetInt(212204) And cd < _indexList.Count - 1 Then
            Dim kb As Integer = CInt(_indexList(cd + 1))
L3:
            dt_def = _
                 App.AppSettings.ExportData.Tables(App.ManifestDataHolder.GetString2(20559)).Select( _
                  App.ManifestDataHolder.GetString2(26326) & kb.ToString, App.ManifestDataHolder.GetString2(26335))
            ' An empty result moves cd on and re-checks the condition at L2, which then reads the
            ' following entry. Pass-through single rows are skipped as in the main loop.
            If dt_def.Length = 0 Then
                cd += 1
                GoTo L2
            ElseIf dt_def.Length = 1 Then
                If App.NumberConverter.Format(App.SessionState.Clean(dt_def(0).Item(App.ManifestDataHolder.GetString2(361178)))) = App.EnumLookup.GetConstant(212228) Then
                    kb = CInt(dt_def(0).Item(App.ManifestDataHolder.GetString2(26016)))
                    GoTo L3
                End If
            End If

            For i As Integer = 0 To dt_def.Length - 1
                Dim _ElementNode As New ElementNode
                _ElementNode.ElementName = CStr(dt_def(i).Item(App.ManifestDataHolder.GetString2(21130)).Replace(App.ManifestDataHolder.GetString2(28034), ""))
                _ElementNode.LabelName = CStr(dt_def(i).Item(App.ManifestDataHolder.GetString2(27604)))
                _ElementNode.Id = CInt(dt_def(i).Item(App.ManifestDataHolder.GetString2(26016)))
                _ElementNode.Order = i
                _ElementNode.Indent = m_Node.Indent + 1
                _ElementNode.FullPath = CStr(m_Node.FullPath & dt_def(i).Item(App.ManifestDataHolder.GetString2(21130)) & App.ManifestDataHolder.GetString2(12799))
                ' Children from the fallback recurse with cd + 1, so their own fallback starts
                ' after the borrowed entry.
                _ElementNode.ChildNodes = _
                BuildChildNodes(_ElementNode, _ElementNode.Id, cd + 1)
                _ElementNode.ParentNode = m_Node
                ll.Add(_ElementNode)
            Next
        End If
        Return ll
    End Function

    Private Sub ExportSelectedDocument()
        Try
            ' Takes the target from the selected grid node's tag, so tgv_Taxonomy.CurrentNode must
            ' be set.
            App.AppSettings.TargetName = CStr(tgv_Taxonomy.CurrentNode.Tag(App.EnumLookup.GetInt(212280)))
            Dim dt_taxonomy As DataTable = New DataTable
            App.SessionState.BeginProgress(App.EnumLookup.GetInt(212284), App.EnumLookup.GetInt(212288))
            App.SessionState.ToStr(App.ManifestDataHolder.GetString2(321362), App.EnumLookup.GetInt(212292), App.EnumLookup.GetInt(212296))
            ' Reconnects with the connection string joined to SourcePath before querying for the
            ' stored document.
            _remoteServer.InitialiseConn(App.AppSettings.Connection, App.AppSettings.ConnectionString & App.AppSettings.SourcePath, App.AppPaths2.StartupPath(), 7)
            _remoteServer.GetDataTable(App.AppSettings.Connection, _
                              App.ManifestDataHolder.GetString2(321777), _
                              App.AppSettings.ConnectionStatus, dt_taxonomy, App.ManifestDataHolder.GetString2(321615))
            ' A document is opened only when the row count equals the looked-up value, and only
            ' the first row is read. Otherwise the Frm_worddoc path below runs.
            If dt_taxonomy.Rows.Count = App.EnumLookup.GetInt(212304) Then
                Dim rw As DataRow = dt_taxonomy.Rows(0)
                ' Two groups of MIME types lead to the same steps: the Value bytes are written to
                ' a file under the startup path named by Pid, and the encoded-then-decoded path is
                ' handed to a new Frm_Word. A MIME type in neither group opens nothing.
                If App.TextNormalizer.Normalize(CStr(rw("MimeType"))) = App.ManifestDataHolder.GetString2(217046) Or _
            App.TextNormalizer.Normalize(CStr(rw("MimeType"))) = App.ManifestDataHolder.GetString2(275037) Then
                    App.SessionState.ToStr(App.ManifestDataHolder.GetString2(321630), App.EnumLookup.GetInt(212328), App.EnumLookup.GetInt(212332))
                    ' FileMode.Create overwrites any earlier file with the same Pid name. The
                    ' Using block closes the file before Frm_Word receives its path.
                    Using ms As System.IO.FileStream = New System.IO.FileStream( _
                        CStr(App.AppPaths2.StartupPath() & App.ManifestDataHolder.GetString2(3019) & rw.Item("Pid") & App.ManifestDataHolder.GetString2(156087)), System.IO.FileMode.Create)
                        Dim docbyte As Byte() = rw("Value")
                        ms.Write(docbyte, 0, docbyte.Length)
                    End Using
                    Dim tempr As String = App.SessionState.DecodeText(App.Base64Encoder.EncodeText( _
                        CStr(App.AppPaths2.StartupPath() & App.ManifestDataHolder.GetString2(3019) & rw.Item("Pid") & App.ManifestDataHolder.GetString2(156087))))
                    App.FormRegistry.WordForm = New Frm_Word
                    App.MdiParentSetter.SetMdiParent(App.FormRegistry.WordForm, App.FormRegistry.MainForm)
                    App.FormRegistry.WordForm.SendOption1(1)
                    App.SessionState.ToStr(App.ManifestDataHolder.GetString2(82547), App.EnumLookup.GetInt(212348), App.EnumLookup.GetInt(212352))
                    ' The form is shown before sendoption passes it the path and the row's id.
                    App.FormRegistry.WordForm.Show()
                    App.FormRegistry.WordForm.sendoption(tempr, CInt(Val(rw.Item(App.ManifestDataHolder.GetString2(26016)))))
                    App.SessionState.StopProgress()
                ElseIf App.TextNormalizer.Normalize(CStr(rw("MimeType"))) = App.ManifestDataHolder.GetString2(275026) Or _
            App.TextNormalizer.Normalize(CStr(rw("MimeType"))) = App.ManifestDataHolder.GetString2(275017) Or _
                     App.TextNormalizer.Normalize(CStr(rw("MimeType"))) = App.ManifestDataHolder.GetString2(38302) Then
                    App.SessionState.ToStr(App.ManifestDataHolder.GetString2(321630), App.EnumLookup.GetInt(212380), App.EnumLookup.GetInt(212384))
                    Using ms As System.IO.FileStream = New System.IO.FileStream( _
                        CStr(App.AppPaths2.StartupPath() & App.ManifestDataHolder.GetString2(3019) & rw.Item("Pid") & App.ManifestDataHolder.GetString2(156087)), System.IO.FileMode.Create)
                        Dim docbyte As Byte() = rw("Value")
                        ms.Write(docbyte, 0, docbyte.Length)
                    End Using
                    Dim tempr As String = App.SessionState.DecodeText(App.Base64Encoder.EncodeText( _
                        CStr(App.AppPaths2.StartupPath() & App.ManifestDataHolder.GetString2(3019) & rw.Item("Pid") & App.ManifestDataHolder.GetString2(156087))))
                    App.FormRegistry.WordForm = New Frm_Word
                    App.MdiParentSetter.SetMdiParent(App.FormRegistry.WordForm, App.FormRegistry.MainForm)
                    App.FormRegistry.WordForm.SendOption1(1)
                    App.SessionState.ToStr(App.ManifestDataHolder.GetString2(82547), App.EnumLookup.GetInt(212400), App.EnumLookup.GetInt(212404))
                    App.FormRegistry.WordForm.Show()
                    App.FormRegistry.WordForm.sendoption(tempr, CInt(Val(rw.Item(App.ManifestDataHolder.GetString2(26016)))))
                    App.SessionState.StopProgress()
                End If
            Else
                App.SessionState.StopProgress()
                ' Keeps a single Frm_worddoc. A new one is created and shown modally when none
                ' exists or the stored one was disposed; otherwise the open one is only focused.
                If App.FormRegistry.WorddocForm Is Nothing Then
                    App.FormRegistry.WorddocForm = New Frm_worddoc
                    App.FormRegistry.WorddocForm.sendoption(1, 1)
                    Dim xv As DialogResult = App.FormRegistry.WorddocForm.ShowDialog()
                Else
                    If App.FormRegistry.WorddocForm.IsDisposed Then
                        App.FormRegistry.WorddocForm = New Frm_worddoc
                        App.FormRegistry.WorddocForm.sendoption(1, 1)
                        Dim xv As DialogResult = App.FormRegistry.WorddocForm.ShowDialog()
                    Else
                        Dim b As Boolean = App.FormRegistry.WorddocForm.Focus()
                    End If
                End If
            End If
        Catch ex As Exception
            Dim ms As DialogResult = MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub OpenReport(ByVal wqer As Integer)
        ' Looks up the report definition by id, and nothing opens when there is no match.
        Dim jbj() As DataRow = App.AppSettings.ExportData.Tables(App.ManifestDataHolder.GetString2(20559)).Select( _
                                    App.ManifestDataHolder.GetString2(28053) & wqer.ToString)

        If jbj.Length > 0 Then
            ' The type code is upper-cased before comparison, so case in the stored value does not
            ' matter. Only MRI, HKM and HKET open a ReoGridForm, and any other code does nothing.
            Dim sa As String = App.UpperCaseConverter.ToUpper(App.StringConverter2.AsString(App.SessionState.Clean(jbj(0)(App.ManifestDataHolder.GetString2(158391)))))
            If sa = "MRI" Then
                Dim frm As New ReoGridForm
                frm.WindowState = FormWindowState.Maximized
                frm.AddTables(wqer, _
                                App.SessionState.Clean(jbj(0)(App.ManifestDataHolder.GetString2(21130))), 0, "")
                frm.Show(App.FormRegistry.MdiForm.DockPanel1)
            ElseIf sa = "HKM" Or _
            sa = "HKET" Then
                Dim mt As New ReoGridForm
                mt.WindowState = FormWindowState.Maximized
                mt.AddTables(wqer, _
                                App.SessionState.Clean(jbj(0)(App.ManifestDataHolder.GetString2(21130))), 0, "")
                ' Only for HKM and HKET is a failure while showing the form caught and reported
                ' through ShowError. For MRI it propagates to the caller.
                Try
                    mt.Show(App.FormRegistry.MdiForm.DockPanel1)
                Catch ex As Exception
                    App.SessionState.ShowError(App.ManifestDataHolder.GetString2(361260) & ex.Message)
                End Try
            End If

        End If

    End Sub

    Private Sub AddMenuItems(ByVal m As ToolStripMenuItem, _
                        ByVal n As ElementNode, ByRef jk As Integer)

        ' Depth-first: jk is ByRef and shared across the whole menu, so each item's Name is a
        ' unique number in pre-order. Example: with a root numbered 1, its first child becomes 2,
        ' that child's first child 3, and the root's second child 4.
        For Each z As ElementNode In n.ChildNodes

            jk += 1
            Dim f As ToolStripMenuItem = New ToolStripMenuItem()
            f.Text = z.ElementName
            f.Tag = z
            f.Name = jk.ToString
            ' Children are added to f before f joins m, so the full submenu exists when it is
            ' attached.
            AddMenuItems(f, z, jk)
            AddHandler f.Click, AddressOf OnMenuItemClick
            Dim aad As Integer = m.DropDownItems.Add(f)

        Next

    End Sub

    ''' <summary>
    ''' Shows the clicked item's Name, which is the pre-order number assigned when the menu was
    ''' built.
    ''' </summary>
    Private Sub OnMenuItemClick(sender As Object, e As System.EventArgs)
        Dim qtyRes As DialogResult = MessageBox.Show(CType(sender, ToolStripMenuItem).Name)
    End Sub

    Private Sub ShowContextMenuForNode(ByVal node As AdvancedDataGridView.TreeGridNode)
        Dim f As Integer
        Dim g As ContextMenuStrip
        ' Walks up from node until a node's cell text contains a lookup string. The loop has no
        ' other exit, so a matching ancestor is expected.
        Do
            If CStr(node.Cells(App.EnumLookup.GetInt(212480)).Value).Contains(App.ManifestDataHolder.GetString2(361283)) Then
                ' Switches to a sibling offset by a looked-up amount from the matched node. That
                ' sibling supplies the sheet name, period code and search text.
                node = node.Parent.Nodes(node.Index - App.EnumLookup.GetInt(212484))
                _activeSheetName = CStr(node.Cells(App.EnumLookup.GetInt(212488)).Value)
                ' Takes the first dt_taxonomy row matching the tag value. With no match, indexing
                ' with (0) throws.
                Me._periodCode = CStr(dt_taxonomy.Select(CStr(App.ManifestDataHolder.GetString2(360174) & node.Tag(App.EnumLookup.GetInt(212500))))(0)(App.ManifestDataHolder.GetString2(28060)))
                Me._lastSearchText = CStr(node.Tag(App.EnumLookup.GetInt(212516)))
                ' Must follow the _lastSearchText assignment, because LoadElementTree reads it to
                ' fill _indexList and _elementNodes.
                LoadElementTree()
                f = 0
                g = New ContextMenuStrip
                ' f numbers the top-level items and is passed ByRef to AddMenuItems, so the count
                ' continues through every submenu and all Names in the strip are distinct.
                For Each o As ElementNode In _elementNodes
                    f += 1
                    Dim s As ToolStripMenuItem = New ToolStripMenuItem()
                    s.Text = o.ElementName
                    s.Tag = o
                    s.Name = f.ToString
                    AddMenuItems(s, o, f)
                    AddHandler s.Click, AddressOf OnMenuItemClick
                    Dim dgr As Integer = g.Items.Add(s)
                Next
                ' The menu is shown at _contextMenuX and _columnIndex within tgv_Taxonomy, and the
                ' method returns right after, ending the walk.
                g.Show(tgv_Taxonomy, _contextMenuX, _columnIndex)
                Return
            End If
            node = node.Parent
        Loop
    End Sub

    Private Sub AddGridNodes(ByVal m_Node As AdvancedDataGridView.TreeGridNode, _
                             ByVal ParentN As ElementNode, ByRef ord As Integer)

        ' Mirrors the ElementNode tree into the grid depth-first under m_Node. ord is ByRef and
        ' counts every added node.
        For Each xNode As ElementNode In ParentN.ChildNodes
            ord += 1
            Dim mNode As AdvancedDataGridView.TreeGridNode = m_Node.Nodes.Add(xNode.ElementName)
            mNode.Cells(App.EnumLookup.GetInt(212532)).Value = xNode.ElementName
            ' Tag must be set before LoadNodeCounts, which casts it to ElementNode to read
            ' FullPath.
            mNode.Tag = xNode
            LoadNodeCounts(mNode)
            ' Recursing after the counts are filled means a parent's cells are set before its
            ' children are added.
            AddGridNodes(mNode, xNode, ord)
        Next
    End Sub
#End Region
End Class
