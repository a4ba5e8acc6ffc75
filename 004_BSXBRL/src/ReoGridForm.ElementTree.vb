' Builds the in-memory trees of ElementNode objects that the form works with, all read from the
' "COA" table of the imported data set. In that table a row's Guid_Version_Members holds its
' parent's id and TagAdd_Domain_Member holds its own id. LoadElementNodes and LoadAbstractNodes
' fill _elementNodes from the root row found for _currentRow and EntityId. LoadElementTree fills
' _allNodes and _allNodes2 from the Matrix_flag = 1 rows, and TryLoadTreeData fills _elementNodes
' from the Matrix_flag = 2 rows. Child lists come from recursive builders: two return nested
' trees, while the optional-parameter BuildChildNodes appends a flattened list to the shared
' _currentNodes field, which callers must reset before calling it.
Imports WeifenLuo.WinFormsUI.Docking

Partial Public Class ReoGridForm
    Inherits DockContent

    ''' <summary>
    ''' 科目情報取得処理
    ''' </summary>
    ''' <param name="flgTable"></param>
    ''' <remarks></remarks>
    Private Sub LoadElementNodes(Optional flgTable As Boolean = True)
        ' A fresh list on each call keeps repeated loads from accumulating nodes.
        _elementNodes = New List(Of ElementNode)
        If flgTable Then
            Dim dtCOA As DataTable = App.AppSettings.ImportData.Tables("COA")
            ' The root row must match the current row value, the entity id and the 'Coa' data
            ' type, and only the first match is used; with no match _elementNodes stays empty.
            Dim drCOA As DataRow() = dtCOA.Select("Guid_Version_Members = " & _currentRow.ToString & " AND TagAdd_Domain_Member = " & CStr(EntityId) & " AND TagDataType = 'Coa'", "")
            If drCOA.Length > 0 Then
                _rootElementName = App.SessionState.Clean(drCOA(0)("ElementName"))
                ' The filter at 16 forced TagAdd_Domain_Member to equal EntityId, so this selects
                ' the rows whose parent is the root, i.e. its direct children.
                Dim drDomain As DataRow() = App.AppSettings.ImportData.Tables("COA").Select("Guid_Version_Members = " & CStr(drCOA(0)("TagAdd_Domain_Member")), "")
                For i As Integer = 0 To drDomain.Length - 1
                    Dim nec As New ElementNode
                    ' Val turns blank or non-numeric text into 0, so such rows count as "not 2"
                    ' and must pass the item-record check.
                    nec.Flag_N2 = CDec(Val(App.SessionState.Clean(drDomain(i)("Flag_N2"))))
                    If nec.Flag_N2 <> 2 Then
                        ' A row with no matching item record is dropped along with its whole
                        ' subtree, because Continue For also skips the child build at 41.
                        nec.Display = ItemRecordExists(CStr(drDomain(i)("ElementName")))
                        If Not nec.Display Then
                            Continue For
                        End If
                    Else
                        nec.Display = True
                    End If

                    nec.DisplayName = App.StringConverter2.AsString(App.SessionState.Clean(drDomain(i)("BINDEX")))
                    nec.ElementName = CStr(drDomain(i)("ElementName"))
                    ' When BINDEX yields an empty string the element name is shown instead.
                    If nec.DisplayName = "" Then nec.DisplayName = nec.ElementName
                    nec.LabelName = CStr(drDomain(i)("Contents"))
                    nec.Id = CInt(drDomain(i)("TagAdd_Domain_Member"))
                    nec.IsAbstract = CBool(App.SessionState.Clean(drDomain(i)("IsHeaderOption")))
                    ' Order is the index among the selected rows, counted before skipping, so gaps
                    ' can appear: if row 1 is dropped, the nodes carry Order 0 and 2.
                    nec.Order = i
                    nec.Indent = 0
                    nec.FullPath = CStr(drDomain(i)("Options1"))
                    ' With a single argument, VB prefers the overload at 142, which has no
                    ' optional parameters, so this builds a full nested subtree rather than
                    ' filling _currentNodes.
                    nec.ChildNodes = BuildChildNodes(nec)
                    nec.ParentNode = Nothing
                    nec.DataType = CStr(drDomain(i)("OptionsSelect1"))
                    _elementNodes.Add(nec)
                Next
            End If
        Else
            Dim dtCOA As DataTable = App.AppSettings.ImportData.Tables("COA")
            Dim drCOA As DataRow() = dtCOA.Select("Guid_Version_Members = " & _currentRow.ToString & " AND TagAdd_Domain_Member = " & CStr(EntityId) & " AND TagDataType = 'Coa'", "")
            If drCOA.Length > 0 Then
                _rootElementName = App.SessionState.Clean(drCOA(0)("ElementName"))
                ' The non-table branch produces a flat list of the header rows found anywhere
                ' below the root.
                LoadAbstractNodes(CInt(drCOA(0)("TagAdd_Domain_Member")))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every descendant at any depth gets nee as ParentNode and nee.Indent + 1 as Indent, because
    ''' the recursion at 103 passes nee itself, so the result is one flat level appended to
    ''' _currentNodes. A non-zero Flag replaces nee.Id as the id whose child rows are read.
    ''' </summary>
    Private Function BuildChildNodes(nee As ElementNode, Optional ByVal Flag As Integer = 0, Optional ByVal Path As String = "", Optional ByVal f_n1 As Integer = 1) As List(Of ElementNode)
        Dim drCOA As DataRow()
        If Flag <> 0 Then
            drCOA = App.AppSettings.ImportData.Tables("COA").Select("Guid_Version_Members = " & Flag.ToString, "")
        Else
            Dim dtCOA As DataTable = App.AppSettings.ImportData.Tables("COA")
            drCOA = dtCOA.Select("Guid_Version_Members = " & nee.Id.ToString, "")
        End If

        For i As Integer = 0 To drCOA.Length - 1
            ' Only rows with IsHeaderOption 2 become nodes; other rows are not added, but their
            ' descendants are still searched by the call at 103.
            If drCOA(i)("IsHeaderOption") = 2 Then
                Dim nec As New ElementNode
                nec.Flag_N2 = CDec(Val(App.SessionState.Clean(drCOA(i)("Flag_N2"))))
                If nec.Flag_N2 <> 2 Then
                    nec.Display = ItemRecordExists(CStr(drCOA(i)("ElementName")))
                    If Not nec.Display Then
                        Continue For
                    End If
                Else
                    nec.Display = True
                End If

                nec.DisplayName = App.StringConverter2.AsString(App.SessionState.Clean(drCOA(i)("BINDEX")))
                nec.ElementName = CStr(drCOA(i)("ElementName"))
                If nec.DisplayName = "" Then nec.DisplayName = nec.ElementName
                nec.LabelName = CStr(drCOA(i)("Contents"))
                ' Unless the parent's DisplayName is "Member", a PresetChecks row pairing the
                ' parent label with the child label suppresses the child; jumping to NextChild
                ' still searches that child's descendants. Single quotes are doubled so that
                ' labels containing apostrophes keep the filter expression valid.
                If nee.DisplayName <> "Member" Then
                    Dim dtL As DataTable = App.AppSettings.ImportData.Tables("PresetChecks")
                    Dim drChecks1 As DataRow() = dtL.Select("LabelName='" & Replace(App.SessionState.ToStr(nee.LabelName), "'", "''") & "' AND HDLabelName='" & Replace(App.SessionState.ToStr(nec.LabelName), "'", "''") & "'")
                    If drChecks1.Length > 0 Then
                        GoTo NextChild
                    End If
                End If
                nec.Id = CInt(drCOA(i)("TagAdd_Domain_Member"))
                nec.IsAbstract = CBool(App.SessionState.Clean(drCOA(i)("IsHeaderOption")))
                nec.Order = i
                nec.IsAbstract = CBool(App.SessionState.Clean(drCOA(i)("IsHeaderOption")))
                nec.Indent = nee.Indent + 1
                nec.FullPath = Replace(Path & drCOA(i)("Options1"), "", "/")
                nec.ChildNodes = New List(Of ElementNode)
                nec.ParentNode = nee
                nec.DataType = CStr(drCOA(i)("OptionsSelect1"))
                ' Flag_N1 takes the caller's f_n1 unchanged, at every depth.
                nec.Flag_N1 = f_n1
                _currentNodes.Add(nec)
            End If
NextChild:
            ' The child's own id is passed as Flag so that its rows are read next, while nee, Path
            ' and f_n1 stay those of the top call.
            BuildChildNodes(nee, CInt(Val(App.SessionState.Clean(drCOA(i)("TagAdd_Domain_Member")))), Path, f_n1)
        Next
        ' This is the shared field, the same list object on every call, so callers read
        ' _currentNodes after the outermost call.
        Return _currentNodes
    End Function

    ''' <summary>
    ''' Walks the whole subtree under Flag depth first and adds each header row that passes the
    ''' display filter to _elementNodes as a top-level node with Indent 0, no parent and no
    ''' children, so each parent precedes its descendants in the list.
    ''' </summary>
    Private Sub LoadAbstractNodes(ByVal Flag As Integer)
        Dim drCOA As DataRow() = App.AppSettings.ImportData.Tables("COA").Select("Guid_Version_Members = " & Flag.ToString, "")
        For i As Integer = 0 To drCOA.Length - 1
            If drCOA(i)("IsHeaderOption") = 2 Then
                Dim nec As New ElementNode
                nec.Flag_N2 = CDec(Val(App.SessionState.Clean(drCOA(i)("Flag_N2"))))
                If nec.Flag_N2 <> 2 Then
                    nec.Display = ItemRecordExists(CStr(drCOA(i)("ElementName")))
                    If Not nec.Display Then
                        Continue For
                    End If
                Else
                    nec.Display = True
                End If

                nec.ElementName = CStr(drCOA(i)("ElementName"))
                If nec.DisplayName = "" Then nec.DisplayName = nec.ElementName
                nec.LabelName = CStr(drCOA(i)("Contents"))
                nec.Id = CInt(drCOA(i)("TagAdd_Domain_Member"))
                nec.Order = i
                nec.IsAbstract = CBool(App.SessionState.Clean(drCOA(i)("IsHeaderOption")))
                nec.Indent = 0
                nec.FullPath = CStr(drCOA(i)("Options1"))
                nec.ChildNodes = New List(Of ElementNode)
                nec.ParentNode = Nothing
                nec.DataType = CStr(drCOA(i)("OptionsSelect1"))
                nec.Flag_N2 = CDec(Val(App.SessionState.Clean(drCOA(i)("Flag_N2"))))
                ' PopulateDisplayItems runs on the node before it is added to the list.
                PopulateDisplayItems(nec)
                _elementNodes.Add(nec)
            End If
            ' Recursion happens for header and non-header rows alike, but not for rows dropped by
            ' Continue For at 117.
            LoadAbstractNodes(CInt(drCOA(i)("TagAdd_Domain_Member")))
        Next
    End Sub

    ''' <summary>
    ''' Builds a fresh nested list for nee from every child row under nee.Id, whatever its
    ''' IsHeaderOption. Each node's own subtree is built at 168, so Indent grows by one per level.
    ''' The list is empty when no child rows exist.
    ''' </summary>
    Private Function BuildChildNodes(nee As ElementNode) As List(Of ElementNode)
        Dim nodes As New List(Of ElementNode)
        Dim dtCOA As DataTable = App.AppSettings.ImportData.Tables("COA")
        Dim drCOA As DataRow()
        drCOA = dtCOA.Select("Guid_Version_Members = " & nee.Id.ToString, "")
        For i As Integer = 0 To drCOA.Length - 1
            Dim nec As New ElementNode
            nec.Flag_N2 = CDec(Val(App.SessionState.Clean(drCOA(i)("Flag_N2"))))
            If nec.Flag_N2 <> 2 Then
                nec.Display = ItemRecordExists(CStr(drCOA(i)("ElementName")))
                If Not nec.Display Then
                    Continue For
                End If
            Else
                nec.Display = True
            End If

            nec.DisplayName = App.StringConverter2.AsString(App.SessionState.Clean(drCOA(i)("BINDEX")))
            nec.ElementName = CStr(drCOA(i)("ElementName"))
            If nec.DisplayName = "" Then nec.DisplayName = nec.ElementName
            nec.LabelName = CStr(drCOA(i)("Contents"))
            nec.Id = CInt(drCOA(i)("TagAdd_Domain_Member"))
            nec.IsAbstract = CBool(App.SessionState.Clean(drCOA(i)("IsHeaderOption")))
            nec.Order = i
            nec.Indent = nee.Indent + 1
            nec.FullPath = CStr(drCOA(i)("Options1"))
            nec.ChildNodes = BuildChildNodes(nec)
            nec.ParentNode = nee
            nec.DataType = CStr(drCOA(i)("OptionsSelect1"))
            nodes.Add(nec)
        Next
        Return nodes
    End Function

    ''' <summary>
    ''' A nested builder like the one at 142, but Flag overrides nee.Id only at the top level. The
    ''' recursion at 206 passes 0, so deeper levels use each node's own Id, while Path and f_n1
    ''' reach every level unchanged. The function's name serves as the accumulating list.
    ''' </summary>
    Private Function BuildDisplayChildren(nee As ElementNode, Optional ByVal Flag As Integer = 0, Optional ByVal Path As String = "", Optional ByVal f_n1 As Integer = 1) As List(Of ElementNode)
        BuildDisplayChildren = New List(Of ElementNode)
        Dim drCOA As DataRow()
        If Flag <> 0 Then
            drCOA = App.AppSettings.ImportData.Tables("COA").Select("Guid_Version_Members = " & Flag.ToString, "")
        Else
            Dim dtCOA As DataTable = App.AppSettings.ImportData.Tables("COA")
            drCOA = dtCOA.Select("Guid_Version_Members = " & nee.Id.ToString, "")
        End If

        For i As Integer = 0 To drCOA.Length - 1
            Dim nec As New ElementNode
            nec.Flag_N2 = CDec(Val(App.SessionState.Clean(drCOA(i)("Flag_N2"))))
            If nec.Flag_N2 <> 2 Then
                nec.Display = ItemRecordExists(CStr(drCOA(i)("ElementName")))
                If Not nec.Display Then
                    Continue For
                End If
            Else
                nec.Display = True
            End If
            nec.DisplayName = App.StringConverter2.AsString(App.SessionState.Clean(drCOA(i)("BINDEX")))
            nec.ElementName = CStr(drCOA(i)("ElementName"))
            If nec.DisplayName = "" Then nec.DisplayName = nec.ElementName
            nec.LabelName = CStr(drCOA(i)("Contents"))
            nec.Id = CInt(drCOA(i)("TagAdd_Domain_Member"))
            nec.Order = i
            nec.IsAbstract = CBool(App.SessionState.Clean(drCOA(i)("IsHeaderOption")))
            nec.Indent = nee.Indent + 1
            ' FullPath is built from Path and the row's Options1; Path is the top caller's value
            ' at every depth and is not extended with each level's own Options1.
            nec.FullPath = Replace(Path & drCOA(i)("Options1"), "", "/")
            nec.ChildNodes = BuildDisplayChildren(nec, 0, Path, f_n1)
            nec.ParentNode = nee
            nec.DataType = CStr(drCOA(i)("OptionsSelect1"))
            nec.Flag_N1 = f_n1
            BuildDisplayChildren.Add(nec)
        Next
        Return BuildDisplayChildren
    End Function

    ''' <summary>
    ''' Fills _allNodes and _allNodes2 with the same node objects, so a change to a node is visible
    ''' through both lists.
    ''' </summary>
    Private Sub LoadElementTree()
        Dim nec As ElementNode = Nothing
        Try
            _formulaItems = New ArrayList
            Dim i As Integer = 0
            _allNodes = New List(Of ElementNode)
            _allNodes2 = New List(Of ElementNode)
            ' Queues the ids of rows directly under EntityId that have Matrix_flag 1 and pass
            ' ScopedRecordExists.
            Dim drMem As DataRow() = App.AppSettings.ImportData.Tables("COA").Select("Guid_Version_Members = " & CStr(EntityId) & " AND Matrix_flag = 1", "")
            For j As Integer = 0 To drMem.Length - 1
                If ScopedRecordExists(CStr(drMem(j)("ElementName"))) Then
                    _formulaItems.Add(drMem(j)("TagAdd_Domain_Member"))
                End If
            Next j
' GetData and GotoAper with GoTo form a loop. Items whose id has no child rows are skipped by
' advancing i; the first item that has rows is expanded, and no later item is visited.
GetData:
            If i < _formulaItems.Count Then
                Dim nCode As Integer = CInt(_formulaItems(i))
GotoAper:
                Dim drCOR As DataRow() = App.AppSettings.ImportData.Tables("COA").Select("Guid_Version_Members = " & nCode.ToString, "")
                If drCOR.Length = 0 Then
                    i += 1
                    GoTo GetData
                ElseIf drCOR.Length = 1 Then
                    ' A lone child row with Indent 2 is passed through. For example, if item 100
                    ' has exactly one child row, with own id 200 and Indent 2, the rows under 200
                    ' are read instead, and this repeats down such a chain.
                    If Val(App.SessionState.Clean(drCOR(0)("Indent"))) = 2 Then
                        nCode = CInt(drCOR(0)("TagAdd_Domain_Member"))
                        GoTo GotoAper
                    End If
                End If
                ' The synthetic "Member" node with id -1 is added only when IsAutoFill is false,
                ' and it becomes the parent of the nodes built below; when IsAutoFill is true nec
                ' stays Nothing, so those nodes get no parent.
                If Not IsAutoFill Then
                    Try
                        nec = New ElementNode
                        nec.ElementName = "Member"
                        nec.DisplayName = "Member"
                        nec.LabelName = "Member"
                        nec.Id = -1
                        nec.IsAbstract = False
                        nec.Order = 0
                        nec.Indent = 0
                        nec.FullPath = ""
                        nec.FullPathLabels = ""
                        nec.ParentNode = Nothing
                        nec.TagWeight = 0
                        nec.Display = True
                        _allNodes.Add(nec)
                        _allNodes2.Add(nec)
                    Catch ex As Exception
                    End Try
                End If

                For j As Integer = 0 To drCOR.Length - 1
                    Dim nef As New ElementNode
                    ' Here RecordExists alone decides visibility; Flag_N2 plays no part.
                    nef.Display = RecordExists(CStr(drCOR(j)("ElementName")))
                    If nef.Display Then
                        nef.ElementName = CStr(drCOR(j)("ElementName"))
                        nef.DisplayName = Replace(App.TextConverter.Normalize(nef.ElementName), String.Empty, "")
                        nef.LabelName = CStr(drCOR(j)("Contents"))
                        nef.Id = CInt(drCOR(j)("TagAdd_Domain_Member"))
                        nef.IsAbstract = CBool(App.SessionState.Clean(drCOR(j)("IsHeaderOption")))
                        nef.Order = j
                        nef.Indent = 0
                        ' The element name is wrapped in slashes, e.g. "Sales" gives "/Sales/". It
                        ' is passed to BuildDisplayChildren as the path prefix, with nef.Id as
                        ' Flag so that the rows under this node are read.
                        nef.FullPath = CStr("/" & drCOR(j)("ElementName") & "/")
                        nef.FullPathLabels = "/" & nef.LabelName & "/"
                        nef.ChildNodes = BuildDisplayChildren(nef, nef.Id, nef.FullPath)
                        nef.ParentNode = nec
                        ' TagWeight comes from the row's TagAdd_Domain column.
                        nef.TagWeight = CInt(drCOR(j)("TagAdd_Domain"))
                        _allNodes.Add(nef)
                        _allNodes2.Add(nef)
                    End If
                Next
            End If
        Catch ex As Exception
            ' Any exception stops the build and shows its message; nodes already added remain in
            ' both lists.
            App.SessionState.ShowError("" & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns False when no root row exists for _currentRow and EntityId, when no Matrix_flag 2
    ''' rows lie under EntityId, or when no queued item has child rows; otherwise it fills
    ''' _elementNodes and returns True. Unlike LoadElementTree, the queued items get no existence
    ''' check.
    ''' </summary>
    Private Function TryLoadTreeData() As Boolean
        Dim dtCOA As DataTable = App.AppSettings.ImportData.Tables("COA")
        Dim drCOA As DataRow() = dtCOA.Select("Guid_Version_Members = " & _currentRow.ToString & " AND TagAdd_Domain_Member = " & CStr(EntityId) & " AND TagDataType = 'Coa'", "")
        If drCOA.Length = 0 Then Return False
        _rootElementName = App.SessionState.Clean(drCOA(0)("ElementName"))
        _formulaItems = New ArrayList

        Dim i As Integer = 0
        _elementNodes = New List(Of ElementNode)
        Dim drMem As DataRow() = App.AppSettings.ImportData.Tables("COA").Select("Guid_Version_Members = " & CStr(EntityId) & " AND Matrix_flag = 2", "")
        If drMem.Length = 0 Then Return False
        For j As Integer = 0 To drMem.Length - 1
            _formulaItems.Add(drMem(j)("TagAdd_Domain_Member"))
        Next j
GetData:
        ' The same GoTo loop as in LoadElementTree: skip items without child rows, pass through
        ' lone Indent 2 rows, then expand the first item found.
        If i < _formulaItems.Count Then
            Dim nCode As Integer = CInt(_formulaItems(i))
GotoAper:
            Dim drCOR As DataRow() = App.AppSettings.ImportData.Tables("COA").Select("Guid_Version_Members = " & nCode.ToString, "")
            If drCOR.Length = 0 Then
                i += 1
                GoTo GetData
            ElseIf drCOR.Length = 1 Then
                If Val(App.SessionState.Clean(drCOR(0)("Indent"))) = 2 Then
                    nCode = CInt(drCOR(0)("TagAdd_Domain_Member"))
                    GoTo GotoAper
                End If
            End If
            For j As Integer = 0 To drCOR.Length - 1
                Dim nec As New ElementNode
                nec.Display = RecordExists(CStr(drCOR(j)("ElementName")))
                If nec.Display Then
                    nec.ElementName = CStr(drCOR(j)("ElementName"))
                    nec.DisplayName = Replace(App.TextConverter.Normalize(nec.ElementName), String.Empty, "")
                    nec.LabelName = CStr(drCOR(j)("Contents"))
                    nec.IsAbstract = CBool(App.SessionState.Clean(drCOR(j)("IsHeaderOption")))
                    nec.Id = CInt(drCOR(j)("TagAdd_Domain_Member"))
                    nec.Order = j
                    nec.Indent = 0
                    nec.FullPath = CStr("/" & drCOR(j)("ElementName") & "/")
                    nec.FullPathLabels = "/" & nec.LabelName & "/"
                    nec.ChildNodes = BuildDisplayChildren(nec, nec.Id, nec.FullPath)
                    ' With no display children, falls back to the flattened header rows under the
                    ' root, since drCOA(0) is still the root row here. _currentNodes is reset
                    ' first so that earlier nodes don't leak in, and the row's TagAdd_Domain
                    ' becomes Flag_N1 on each node.
                    If nec.ChildNodes.Count = 0 Then
                        _currentNodes = New List(Of ElementNode)
                        BuildChildNodes(nec, CInt(Val(App.SessionState.Clean(drCOA(0)("TagAdd_Domain_Member")))), nec.FullPath, CInt(Val(App.SessionState.Clean(drCOR(j)("TagAdd_Domain")))))
                        nec.ChildNodes = _currentNodes
                    End If
                    nec.ParentNode = Nothing
                    nec.TagWeight = CInt(drCOR(j)("TagAdd_Domain"))
                    nec.Display = RecordExists(CStr(drCOR(j)("ElementName")))
                    _elementNodes.Add(nec)
                End If
            Next

            ' Adds a "Member" node with id 0 that lists the header rows under the root. Its
            ' DisplayName is empty, so BuildChildNodes applies the PresetChecks exclusion with
            ' "Member" as the parent label. An exception here drops only this node.
            Try
                Dim nem As New ElementNode
                nem.Display = True
                nem.DisplayName = ""
                nem.ElementName = "Member"
                nem.LabelName = "Member"
                nem.IsAbstract = False
                nem.Id = 0
                nem.Order = 0
                nem.Indent = 0
                nem.FullPath = ""
                nem.FullPathLabels = ""
                _currentNodes = New List(Of ElementNode)
                BuildChildNodes(nem, CInt(Val(App.SessionState.Clean(drCOA(0)("TagAdd_Domain_Member")))), nem.FullPath, 1)
                nem.ChildNodes = _currentNodes
                nem.ParentNode = Nothing
                nem.TagWeight = 0
                _elementNodes.Add(nem)
            Catch ex As Exception
            End Try

            Try
                ' chk_fact stays 0 unless _parentKey is empty, in which case
                ' ResolveElementOrder("") supplies it.
                Dim chk_fact As Integer = 0
                If _parentKey = "" Then
                    chk_fact = ResolveElementOrder("")
                ElseIf _parentKey = "" Then
                    chk_fact = ResolveElementOrder("")
                ElseIf _parentKey = "" Then
                    chk_fact = ResolveElementOrder("")
                ElseIf _parentKey = "" Then
                    chk_fact = ResolveElementOrder("")
                End If
                ' Looks up the row whose own id is chk_fact. If one exists, a further top-level
                ' node receives the flattened header rows beneath that row's id. Errors are
                ' swallowed, so the node is simply missing.
                drCOA = App.AppSettings.ImportData.Tables("COA").Select("TagAdd_Domain_Member = " & CStr(chk_fact), "")
                If drCOA.Length > 0 Then
                    Dim nec As New ElementNode
                    nec.Display = True
                    nec.DisplayName = "相対化メンバー３"
                    nec.ElementName = "なし"
                    nec.LabelName = "なし"
                    nec.IsAbstract = False
                    nec.Id = 0
                    nec.Order = 0
                    nec.Indent = 0
                    nec.FullPath = ""
                    nec.FullPathLabels = ""
                    _currentNodes = New List(Of ElementNode)
                    BuildChildNodes(nec, CInt(Val(App.SessionState.Clean(drCOA(0)("TagAdd_Domain_Member")))), nec.FullPath, 1)
                    nec.ChildNodes = _currentNodes
                    nec.ParentNode = Nothing
                    nec.TagWeight = 0
                    _elementNodes.Add(nec)
                End If
            Catch ex As Exception
            End Try

            ' True once an item has been expanded, even if every one of its rows failed
            ' RecordExists and no row node was added.
            Return True
        End If
        ' Reached only when no queued item had any child rows.
        Return False

    End Function

    ''' <summary>
    ''' Returns the own id, parsed by Val, of the first COA row whose ContentsSort equals men, and 0
    ''' if that id is not numeric. Any exception gives 1, including no matching row, because
    ''' indexing the empty array throws. men is only read.
    ''' </summary>
    Private Function ResolveElementOrder(ByRef men As Object) As Integer
        Try
            ResolveElementOrder = CInt(Val(App.SessionState.Clean(App.AppSettings.ImportData.Tables("COA").Select("ContentsSort = '" & Replace(CStr(men), "'", "''") & "'")(0)("TagAdd_Domain_Member"))))
        Catch ex As Exception
            ResolveElementOrder = 1
        End Try
    End Function

End Class
