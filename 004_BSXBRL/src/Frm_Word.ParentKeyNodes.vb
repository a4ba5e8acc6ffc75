' Builds the taxonomy tree grid from a flat DataTable whose rows point to their parent through
' ParentSno, copying each selected row's columns into the cells of a new TreeGridNode. Each new
' node is registered by index path in NodePaths and _elementLookup, gets Relationship and
' Deprecated values from tables in My.Settings.thesaurusDB, and is recorded in ResultTable under
' an incrementing RowSequence. Rows with cdr_add = "y" take separate branches that hand child
' building to PopulateNodes or AddTaxonomyNodes instead of recursing here. A node of one of the
' listed item types that ends up with no children is removed again, together with every
' registration it made. Exceptions are caught and discarded: in the main loop this skips one row,
' elsewhere it ends the call.
Partial Public Class Frm_Word
    Inherits Form

    ''' <summary>
    ''' Adds the children of parentRow under parentNode and recurses on each. A non-empty parentKey
    ''' narrows the children to ParentSno = parentKey and ParentChild = parentRow's sno. The
    ''' recursive call passes "" for parentKey, so only the first call can use it. It passes the
    ''' child's own RowSequence as level, so the level column of ResultTable holds the parent's
    ''' sequence number.
    ''' </summary>
    Private Sub PopulateTreeNodes(parentRow As DataRow, parentNode As AdvancedDataGridView.TreeGridNode, table As DataTable, Optional parentKey As String = "", Optional level As Integer = 0)
        Try
            ' If sno is not numeric, CInt throws and the outer Catch ends the call with nothing
            ' added.
            Dim Str_para1 As Integer = CInt((Trim(parentRow("sno"))))
            Dim s() As DataRow
            If parentKey = "" Then
                ' For example, sno 12 gives the filter "ParentSno = '12'", with the children
                ' sorted by sno.
                s = CType(table, DataTable).Select("ParentSno =  '" & parentRow("sno") & "'  ", "sno")
            Else
                ' For example, parentKey "A" and sno 5 give "ParentSno = 'A' AND ParentChild =
                ' '5'".
                s = CType(table, DataTable).Select("ParentSno =  '" & parentKey & "'  AND ParentChild = '" & parentRow("sno") & "'  ", "sno")
            End If
            ' The p and c branches below both return with _isSyncing still True. It is reset only
            ' when ParentChild is neither of these, and while it is True, rows named xbrl pass the
            ' main loop's filter.
            If Trim(parentRow("cdr_add")) = "y" Then
                _isSyncing = True
                If Trim(parentRow("ParentChild")) = "p" Then
                    Try
                        ' Takes the first 'd' child of parentRow, then the first row whose
                        ' ParentSno is that child's sno, and stores that row's sno. If either
                        ' Select is empty, indexing (0) throws and RootIndex keeps its previous
                        ' value.
                        RootIndex = CInt(CType(table, DataTable).Select("ParentSno =  '" & CType(table, DataTable).Select("ParentSno =  '" & parentRow("sno") & "' AND ParentChild = 'd' ", "sno")(0)("sno") & "'   ", "sno")(0)("sno"))
                    Catch ex As Exception
                    End Try
                    ' In this branch parentRow's accName, not its sno, is the ParentSno key of the
                    ' rows that are walked.
                    For Each kk In CType(table, DataTable).Select("ParentSno =  '" & parentRow("accName") & "'  ", "sno")
                        ' A fresh list for each kk, so _nodeList holds only the sno values of the
                        ' current kk's children.
                        _nodeList = Collections.ArrayList.Adapter(New ArrayList)
                        For Each vv In CType(table, DataTable).Select("ParentSno =  '" & kk("sno") & "'  ")
                            Dim nj = _nodeList.Add(vv("sno"))
                        Next
                        ' Each sno is converted to Integer here, and a non-numeric value ends the
                        ' whole call through the outer Catch.
                        For Each v As Integer In _nodeList
                            Dim w As AdvancedDataGridView.TreeGridNode = parentNode
                            ' Every call gets the same parentNode, so everything PopulateNodes
                            ' builds hangs directly under it. The parent's accName is passed with
                            ' the <m> and </m> markers removed.
                            PopulateNodes(w, v, table, CStr(CStr(w.Cells(TaxonomyCellName("accName")).Value).Replace("<m>", "").Replace("</m>", "")), 0, level, "", CStr(parentRow("accName")))
                        Next
                        If parentNode.HasChildren = True Then
                            ' Setting Nothing leaves the row without its own back color once it
                            ' has children.
                            CType(parentNode, DataGridViewRow).DefaultCellStyle.BackColor = Nothing
                        End If
                    Next
                    ' Returning here means the child rows in s are never walked for this branch.
                    Return
                ElseIf Trim(parentRow("ParentChild")) = "c" Then
                    ' Walks parentRow's siblings that have ParentChild 'd', then the rows whose
                    ' ParentSno is each sibling's accName. This branch has no per-row Try, so one
                    ' failing row ends the whole call.
                    For Each kk In CType(table, DataTable).Select("ParentSno =  '" & parentRow("ParentSno") & "'   AND ParentChild = 'd' ", "sno")
                        Dim str_p2 As Integer = CInt((Trim(kk("cdr_sno"))))
                        For Each kr In CType(table, DataTable).Select("ParentSno =  '" & kk("accName") & "'  ", "sno")
                            Dim m3b As Boolean = False
                            ' Marks rows whose cdr_TypeOf starts with any of the ten prefixes.
                            ' Such a row is built only if My.Settings.ToAny_Item contains " : "
                            ' plus its cdr_idref: idref X1 needs " : X1" somewhere in the setting.
                            If (Trim(kr("cdr_TypeOf")).StartsWith("ToTimeItem") Or Trim(kr("cdr_TypeOf")).StartsWith("ToZeroTimeItem") Or Trim(kr("cdr_TypeOf")).StartsWith("ToInstant") Or Trim(kr("cdr_TypeOf")).StartsWith("ToZeroInstant") Or Trim(kr("cdr_TypeOf")).StartsWith("ToStringItem") Or Trim(kr("cdr_TypeOf")).StartsWith("ToZeroStringItem") Or Trim(kr("cdr_TypeOf")).StartsWith("ToAbstractItem") Or Trim(kr("cdr_TypeOf")).StartsWith("ToInstanceOfDomainMemberInRole") Or Trim(kr("cdr_TypeOf")).StartsWith("ToZeroInstanceOfDomainMemberInRole") Or Trim(kr("cdr_TypeOf")).StartsWith("ToZeroAbstractItem")) Then
                                m3b = True
                                If My.Settings.ToAny_Item.IndexOf(" : " & Trim(kr("cdr_idref"))) < 0 Then Continue For
                            End If
                            Dim m3 = parentNode.Nodes
                            Dim n As AdvancedDataGridView.TreeGridNode = m3.Add("")
                            ' Reading the last node of the collection returns the node that was
                            ' just added.
                            Dim m3c = parentNode.Nodes(parentNode.Nodes.Count - 1)
                            m3c.Tag = Collections.ArrayList.Adapter(New ArrayList)
                            ' n2 and the AccountType test below read the new node's own cells,
                            ' before any row values have been copied into them.
                            Dim n2 = CStr(m3c.Cells(TaxonomyCellName("accName")).Value).Replace("<m>", "").Replace("</m>", "")
                            Dim m2 As String = Trim(kr("cdr_TypeOf"))
                            If Trim(m3c.Cells(TaxonomyCellName("AccountType")).Value).StartsWith("Concept_Element") Then
                                _currentFileName = Trim(kr("cdr_AccountSno"))
                                ' Keeps the text after the first "</d>". For "<d>A</d>B", IndexOf
                                ' gives 4, plus 4 is 8, and the result is "B".
                                n2 = Trim(n2).Substring(n2.IndexOf("</d>") + 4).Replace("<d>", "")
                            End If

                            ' The accName set here is replaced below by the row's accname.
                            m3c.Cells(TaxonomyCellName("accName")).Value = n2

                            m3c.Tag = Collections.ArrayList.Adapter(New ArrayList)

                            Dim kii = kr
                            ' Each name must resolve through TaxonomyCellName and exist as a row
                            ' column, or the exception ends the call.
                            m3c.Cells(TaxonomyCellName("sno")).Value = kii("sno")
                            m3c.Cells(TaxonomyCellName("ParentSno")).Value = kii("ParentSno")
                            m3c.Cells(TaxonomyCellName("ParentChild")).Value = kii("ParentChild")
                            m3c.Cells(TaxonomyCellName("rid")).Value = kii("rid")
                            m3c.Cells(TaxonomyCellName("GuidId")).Value = kii("GuidId")

                            m3c.Cells(TaxonomyCellName("accName")).Value = kii("accname")
                            m3c.Cells(TaxonomyCellName("abstract")).Value = kii("abstract")
                            m3c.Cells(TaxonomyCellName("period")).Value = kii("period")
                            m3c.Cells(TaxonomyCellName("ChildsCount")).Value = kii("ChildsCount")
                            m3c.Cells(TaxonomyCellName("balance")).Value = kii("balance")
                            m3c.Cells(TaxonomyCellName("LevelNum")).Value = kii("LevelNum")
                            m3c.Cells(TaxonomyCellName("cdr_TypeOf")).Value = kii("cdr_TypeOf")

                            m3c.Cells(TaxonomyCellName("cdr_add")).Value = kii("cdr_add")
                            m3c.Cells(TaxonomyCellName("cdr_RoleSno")).Value = kii("cdr_RoleSno")
                            m3c.Cells(TaxonomyCellName("cdr_RoleUriSno")).Value = kii("cdr_RoleUriSno")
                            m3c.Cells(TaxonomyCellName("cdr_AccountSno")).Value = kii("cdr_AccountSno")
                            m3c.Cells(TaxonomyCellName("cdr_idref")).Value = kii("cdr_idref")
                            m3c.Cells(TaxonomyCellName("cdr_ref")).Value = kii("cdr_ref")
                            m3c.Cells(TaxonomyCellName("cdr_name")).Value = kii("cdr_name")
                            m3c.Cells(TaxonomyCellName("cdr_value")).Value = kii("cdr_value")
                            m3c.Cells(TaxonomyCellName("cdr_contextref")).Value = kii("cdr_contextref")
                            m3c.Cells(TaxonomyCellName("cdr_unitref")).Value = kii("cdr_unitref")
                            m3c.Cells(TaxonomyCellName("cdr_decimals")).Value = kii("cdr_decimals")
                            m3c.Cells(TaxonomyCellName("cdr_Fact")).Value = kii("cdr_fact")
                            m3c.Cells(TaxonomyCellName("cdr_FactType")).Value = kii("cdr_facttype")
                            m3c.Cells(TaxonomyCellName("cdr_sno")).Value = kii("cdr_sno")
                            Dim pathAdded As Boolean = False
                            Dim lookupAdded As Boolean = False
                            ' Stores the node's index path under its accName only when no entry
                            ' exists yet, so the first node with a name keeps the entry. pathAdded
                            ' records that this node made the entry, so a rollback removes only
                            ' its own.
                            If ((NodePaths(CStr(CType(m3c.Cells, DataGridViewCellCollection)(TaxonomyCellName("accName")).Value))) Is Nothing) Then
                                NodePaths.Add(CStr(CType(m3c.Cells, DataGridViewCellCollection)(TaxonomyCellName("accName")).Value), tgv_Taxonomy.FullIndexPath(m3c))
                                pathAdded = True
                            End If

                            ' The first node for an account key owns the lookup entry. Later
                            ' duplicates are appended to _logBuilder as the account key, the sno
                            ' and the parent's cdr_Fact, separated by m5.m1.
                            If _elementLookup(Trim(kr("cdr_AccountSno"))) Is Nothing Then
                                _elementLookup.Add(Trim(kr("cdr_AccountSno")), tgv_Taxonomy.FullIndexPath(m3c))
                                lookupAdded = True
                            Else
                                Dim ik2 As New Text.StringBuilder
                                ik2 = _logBuilder.Append(Trim(kr("cdr_AccountSno")) & m5.m1 & Trim(kr("sno")) & m5.m1 & CStr(CType(CType(CType(m3c.Parent, DataGridViewRow).Cells(TaxonomyCellName("cdr_Fact")), DataGridViewCell).Value, String).Replace("<m>", "").Replace("</m>", "")) & vbNewLine)
                            End If

                            ' Thesaurus annotation runs only for rows that are not of the item
                            ' types.
                            If Not m3b Then
                                Try
                                    CType(m3c, DataGridViewRow).Cells(TaxonomyCellName("Relationship")).Value = ""
                                    ' Finds term rows whose LCode contains accName without
                                    ' hyphens: "Cash-Equivalents" becomes "%CashEquivalents%". The
                                    ' first match by nid supplies the BaseRef used to find the
                                    ' base ref row. If that second Select is empty, (0) throws and
                                    ' Relationship stays "".
                                    Dim k1 = CType(CType(My.Settings.thesaurusDB, DataSet).Tables("DefinitionTerm_GuidsTb"), DataTable).Select("LCode like '%" & Trim(CType(CType(CType(m3c, DataGridViewRow).Cells, DataGridViewCellCollection)(TaxonomyCellName("accName")).Value, String)).Replace("-", "") & "%'   ", "nid", DataViewRowState.CurrentRows)
                                    If k1.Length > 0 Then
                                        Dim k2 = CType(CType(My.Settings.thesaurusDB, DataSet).Tables("BaseRefsTb"), DataTable).Select("baseref like '%" & k1(0)("BaseRef") & "%'  ", "nid", DataViewRowState.CurrentRows)(0)
                                        CType(m3c, DataGridViewRow).Cells(TaxonomyCellName("Relationship")).Value = Trim(k2("ElementGlobalName"))
                                        ToGroupOf_BaseRef_Fun(CType(m3c, DataGridViewRow), False)
                                    End If
                                Catch ex2 As Exception
                                End Try
                                ' This runs in a separate Try, so a failed Relationship lookup
                                ' does not stop the Deprecated lookup.
                                Try
                                    CType(m3c, DataGridViewRow).Cells(TaxonomyCellName("Deprecated")).Value = ""
                                    Dim k1 = CType(CType(My.Settings.thesaurusDB, DataSet).Tables("DefinitionTerm_GuidsTb"), DataTable).Select("LCode like '%" & Trim(CType(CType(CType(m3c, DataGridViewRow).Cells, DataGridViewCellCollection)(TaxonomyCellName("accName")).Value, String)).Replace("-", "") & "%'   ", "nid", DataViewRowState.CurrentRows)
                                    If k1.Length > 0 Then
                                        Dim k2 = CType(CType(My.Settings.thesaurusDB, DataSet).Tables("BaseRefsTb"), DataTable).Select("baseref like '%" & k1(0)("BaseRef") & "%'  ", "nid", DataViewRowState.CurrentRows)(0)
                                        CType(m3c, DataGridViewRow).Cells(TaxonomyCellName("Deprecated")).Value = Trim(k2("DeprecatedDate"))
                                        ToGroupOf_BaseRef_Fun(CType(m3c, DataGridViewRow), False)
                                    End If
                                Catch ex2 As Exception
                                End Try
                            End If
                            ' RowSequence is shared across every call and is not decremented on
                            ' rollback, so removed nodes leave gaps in the sequence.
                            RowSequence += 1
                            ' In this branch the row records kk's sno and cdr_sno and kr's
                            ' accName, whereas the main loop records kr's ParentSno and the parent
                            ' node's accName.
                            Dim nR = ResultTable.Rows.Add( _
                                                        RowSequence, _
                                                        Trim(kr("cdr_AccountSno")), _
                                                        CInt(Trim(kk("sno"))), _
                                                        level, _
                                                        Trim(kk("cdr_sno")), _
                                                        Trim(kr("accName")), _
                                                        tgv_Taxonomy.FullPath(parentNode, ""), _
                                                        "", _
                                                        "", _
                                                        parentRow("accName"),
                                                        CInt(Trim(parentRow("ChildsCount"))) _
                                                    )
                            ' Unlike the thesaurus calls, which pass False, this call passes the
                            ' node's accName value as the second argument.
                            ToGroupOf_BaseRef_Fun(m3c, m3c.Cells(TaxonomyCellName("accName")).Value)
                            ' AddTaxonomyNodes fills m3c's children using kr's sno, kk's cdr_sno
                            ' and the RowSequence just assigned to this node's result row.
                            AddTaxonomyNodes(m3c, CInt(Trim(kr("sno"))), table, CInt(Trim(kk("cdr_sno"))), RowSequence, "", CStr(parentRow("accName")))
                            ' An item-type node with no children is rolled back: only the entries
                            ' this node added are removed, then its result row and the node
                            ' itself.
                            If m3c.HasChildren = True Then
                                CType(m3c, DataGridViewRow).DefaultCellStyle.BackColor = Nothing
                            ElseIf m3b = True Then
                                If pathAdded Then NodePaths.Remove(CStr(CType(m3c.Cells, DataGridViewCellCollection)(TaxonomyCellName("accName")).Value))
                                If lookupAdded Then _elementLookup.Remove(Trim(kr("cdr_AccountSno")))
                                ResultTable.Rows.Remove(nR)
                                parentNode.Nodes.Remove(m3c)
                            End If
                        Next
                    Next
                    Return
                End If
                ' Reached only when ParentChild is neither p nor c, so the main loop below runs
                ' with _isSyncing False.
                _isSyncing = False
            End If
            ' Each child has its own Try, so a failing row is skipped and the loop goes on to the
            ' next one.
            For Each kr In s
                Try
                    ' Rows named xbrl are skipped unless _isSyncing is still True from a p or c
                    ' branch.
                    If Trim(kr("accName")) = "xbrl" And _isSyncing = False Then Continue For
                    Dim m3b As Boolean = False
                    If (Trim(kr("cdr_TypeOf")).StartsWith("ToTimeItem") Or Trim(kr("cdr_TypeOf")).StartsWith("ToZeroTimeItem") Or Trim(kr("cdr_TypeOf")).StartsWith("ToInstant") Or Trim(kr("cdr_TypeOf")).StartsWith("ToZeroInstant") Or Trim(kr("cdr_TypeOf")).StartsWith("ToStringItem") Or Trim(kr("cdr_TypeOf")).StartsWith("ToZeroStringItem") Or Trim(kr("cdr_TypeOf")).StartsWith("ToAbstractItem") Or Trim(kr("cdr_TypeOf")).StartsWith("ToInstanceOfDomainMemberInRole") Or Trim(kr("cdr_TypeOf")).StartsWith("ToZeroInstanceOfDomainMemberInRole") Or Trim(kr("cdr_TypeOf")).StartsWith("ToZeroAbstractItem")) Then
                        m3b = True
                        If My.Settings.ToAny_Item.IndexOf(" : " & Trim(kr("cdr_idref"))) < 0 Then Continue For
                    End If
                    Dim m3 = parentNode.Nodes
                    Dim n As AdvancedDataGridView.TreeGridNode = m3.Add("")
                    Dim m3c = parentNode.Nodes(parentNode.Nodes.Count - 1)
                    m3c.Tag = Collections.ArrayList.Adapter(New ArrayList)
                    ' Any "¬" characters are removed from the account name before it is displayed.
                    Dim n2 = CStr(Trim(kr("accName"))).Replace("¬", "")
                    If Trim(kr("abstract")) = "true" Or Trim(kr("abstract")) = "t" Then
                        ' Rows whose abstract is "true" or "t" get image 24, and every other row
                        ' keeps the default image.
                        m3c.ImageIndex = 24
                    End If
                    Dim m2 As String = Trim(kr("cdr_TypeOf"))
                    ' For Stack roles, the name keeps the text after "</d>", then the text after
                    ' "</e>" if that is not empty. For example, "<d>a</d><e>b</e>c" becomes "c".
                    ' If nothing follows "</e>" and cdr_idref does not start with Concept_Element,
                    ' the text after "</f>" is used instead.
                    If Trim(kr("cdr_RoleSno")).StartsWith("Stack") Then
                        _currentFileName = Trim(kr("cdr_AccountSno"))
                        n2 = n2.Substring(n2.IndexOf("</d>") + 4).Replace("<d>", "")
                        If n2.Substring(n2.IndexOf("</e>") + 4).Replace("<e>", "").Length > 0 Then
                            n2 = n2.Substring(n2.IndexOf("</e>") + 4).Replace("<e>", "")
                        Else
                            If Not Trim(kr("cdr_idref")).StartsWith("Concept_Element") Then
                                n2 = n2.Substring(n2.IndexOf("</f>") + 4).Replace("<f>", "")
                            End If
                        End If
                    Else
                        ' Rows from other roles are shown by their cdr_name.
                        n2 = Trim(kr("cdr_name"))
                    End If
                    CType(m3c.Cells, DataGridViewCellCollection)(TaxonomyCellName("accName")).Value = n2
                    ' This replaces the Tag list that was set when the node was created.
                    m3c.Tag = Collections.ArrayList.Adapter(New ArrayList)

                    Dim kii = kr
                    m3c.Cells(TaxonomyCellName("sno")).Value = kii("sno")
                    m3c.Cells(TaxonomyCellName("ParentSno")).Value = kii("ParentSno")
                    m3c.Cells(TaxonomyCellName("ParentChild")).Value = kii("ParentChild")
                    m3c.Cells(TaxonomyCellName("rid")).Value = kii("rid")
                    m3c.Cells(TaxonomyCellName("GuidId")).Value = kii("GuidId")
                    ' Unlike the c branch, this branch keeps the computed display name n2 and also
                    ' copies id.
                    m3c.Cells(TaxonomyCellName("accName")).Value = n2
                    m3c.Cells(TaxonomyCellName("id")).Value = kii("id")
                    m3c.Cells(TaxonomyCellName("abstract")).Value = kii("abstract")
                    m3c.Cells(TaxonomyCellName("period")).Value = kii("period")
                    m3c.Cells(TaxonomyCellName("ChildsCount")).Value = kii("ChildsCount")
                    m3c.Cells(TaxonomyCellName("balance")).Value = kii("balance")
                    m3c.Cells(TaxonomyCellName("LevelNum")).Value = kii("LevelNum")
                    m3c.Cells(TaxonomyCellName("cdr_TypeOf")).Value = kii("cdr_TypeOf")
                    m3c.Cells(TaxonomyCellName("cdr_add")).Value = kii("cdr_add")
                    m3c.Cells(TaxonomyCellName("cdr_RoleSno")).Value = kii("cdr_RoleSno")
                    m3c.Cells(TaxonomyCellName("cdr_RoleUriSno")).Value = kii("cdr_RoleUriSno")
                    m3c.Cells(TaxonomyCellName("cdr_AccountSno")).Value = kii("cdr_AccountSno")
                    m3c.Cells(TaxonomyCellName("cdr_idref")).Value = kii("cdr_idref")
                    m3c.Cells(TaxonomyCellName("cdr_ref")).Value = kii("cdr_ref")
                    m3c.Cells(TaxonomyCellName("cdr_name")).Value = kii("cdr_name")
                    m3c.Cells(TaxonomyCellName("cdr_value")).Value = kii("cdr_value")
                    m3c.Cells(TaxonomyCellName("cdr_contextref")).Value = kii("cdr_contextref")
                    m3c.Cells(TaxonomyCellName("cdr_unitref")).Value = kii("cdr_unitref")
                    m3c.Cells(TaxonomyCellName("cdr_decimals")).Value = kii("cdr_decimals")
                    m3c.Cells(TaxonomyCellName("cdr_Fact")).Value = kii("cdr_fact")
                    m3c.Cells(TaxonomyCellName("cdr_FactType")).Value = kii("cdr_facttype")
                    m3c.Cells(TaxonomyCellName("cdr_sno")).Value = kii("cdr_sno")

                    Dim pathAdded As Boolean = False
                    Dim lookupAdded As Boolean = False
                    ' The same first-wins path registration and rollback flag are used as in the c
                    ' branch.
                    If ((NodePaths(CStr(CType(m3c.Cells, DataGridViewCellCollection)(TaxonomyCellName("accName")).Value))) Is Nothing) Then
                        NodePaths.Add(CStr(CType(m3c.Cells, DataGridViewCellCollection)(TaxonomyCellName("accName")).Value), tgv_Taxonomy.FullIndexPath(m3c))
                        pathAdded = True
                    End If
                    ' The first node for an account key owns the lookup entry, and duplicates are
                    ' logged in the same form as in the c branch.
                    If _elementLookup(Trim(kr("cdr_AccountSno"))) Is Nothing Then
                        _elementLookup.Add(Trim(kr("cdr_AccountSno")), tgv_Taxonomy.FullIndexPath(m3c))
                        lookupAdded = True
                    Else
                        Dim ik2 As New Text.StringBuilder
                        ik2 = _logBuilder.Append(Trim(kr("cdr_AccountSno")) & m5.m1 & Trim(kr("sno")) & m5.m1 & CStr(CType(CType(CType(m3c.Parent, DataGridViewRow).Cells(TaxonomyCellName("cdr_Fact")), DataGridViewCell).Value, String).Replace("<m>", "").Replace("</m>", "")) & vbNewLine)
                    End If
                    If Not m3b Then
                        Try
                            CType(m3c, DataGridViewRow).Cells(TaxonomyCellName("Relationship")).Value = ""
                            ' The same hyphen-stripped LCode match as above; an empty BaseRefsTb
                            ' result leaves Relationship as "".
                            Dim k1 = CType(CType(My.Settings.thesaurusDB, DataSet).Tables("DefinitionTerm_GuidsTb"), DataTable).Select("LCode like '%" & Trim(CType(CType(CType(m3c, DataGridViewRow).Cells, DataGridViewCellCollection)(TaxonomyCellName("accName")).Value, String)).Replace("-", "") & "%'   ", "nid", DataViewRowState.CurrentRows)
                            If k1.Length > 0 Then
                                Dim k2 = CType(CType(My.Settings.thesaurusDB, DataSet).Tables("BaseRefsTb"), DataTable).Select("baseref like '%" & k1(0)("BaseRef") & "%'  ", "nid", DataViewRowState.CurrentRows)(0)
                                CType(m3c, DataGridViewRow).Cells(TaxonomyCellName("Relationship")).Value = Trim(k2("ElementGlobalName"))
                                ToGroupOf_BaseRef_Fun(CType(m3c, DataGridViewRow), False)
                            End If
                        Catch ex2 As Exception
                        End Try
                        ' This is kept in a separate Try so that the Deprecated value is still
                        ' tried when the Relationship lookup fails.
                        Try
                            CType(m3c, DataGridViewRow).Cells(TaxonomyCellName("Deprecated")).Value = ""
                            Dim k1 = CType(CType(My.Settings.thesaurusDB, DataSet).Tables("DefinitionTerm_GuidsTb"), DataTable).Select("LCode like '%" & Trim(CType(CType(CType(m3c, DataGridViewRow).Cells, DataGridViewCellCollection)(TaxonomyCellName("accName")).Value, String)).Replace("-", "") & "%'   ", "nid", DataViewRowState.CurrentRows)
                            If k1.Length > 0 Then
                                Dim k2 = CType(CType(My.Settings.thesaurusDB, DataSet).Tables("BaseRefsTb"), DataTable).Select("baseref like '%" & k1(0)("BaseRef") & "%'  ", "nid", DataViewRowState.CurrentRows)(0)
                                CType(m3c, DataGridViewRow).Cells(TaxonomyCellName("Deprecated")).Value = Trim(k2("DeprecatedDate"))
                                ToGroupOf_BaseRef_Fun(CType(m3c, DataGridViewRow), False)
                            End If
                        Catch ex2 As Exception
                        End Try
                    End If
                    RowSequence = RowSequence + 1
                    ' Records kr's account key, ParentSno and cdr_sno together with the parent
                    ' node's displayed accName and tree path. CInt throws for a non-numeric
                    ' ParentSno, and the row is then skipped.
                    Dim nR = ResultTable.Rows.Add( _
                                                    RowSequence, _
                                                 CType(kr, DataRow)("cdr_AccountSno"), _
                                                    CInt(CType(kr, DataRow)("ParentSno")), _
                                                         level, _
                                                       CType(kr, DataRow)("cdr_sno"), _
                                                     parentNode.Cells(TaxonomyCellName("accName")).Value,
                                                 tgv_Taxonomy.FullPath(parentNode, ""), _
                                                     "", _
                                                         "", _
                                                       parentRow("accName"),
                                              CInt(Trim(parentRow("ChildsCount"))) _
                                                )
                    ToGroupOf_BaseRef_Fun(m3c, m3c.Cells(TaxonomyCellName("accName")).Value)
                    ' Recursion uses plain ParentSno matching and passes this node's RowSequence
                    ' as the level of its children.
                    PopulateTreeNodes(kr, m3c, table, "", RowSequence)
                    ' Once the children are built, an item-type node with none is removed, along
                    ' with only the NodePaths and _elementLookup entries it added and its
                    ' ResultTable row.
                    If m3c.HasChildren = True Then
                        CType(m3c, DataGridViewRow).DefaultCellStyle.BackColor = Nothing
                    ElseIf m3b = True Then
                        If pathAdded Then NodePaths.Remove(CStr(CType(m3c.Cells, DataGridViewCellCollection)(TaxonomyCellName("accName")).Value))
                        If lookupAdded Then _elementLookup.Remove(Trim(kr("cdr_AccountSno")))
                        ResultTable.Rows.Remove(nR)
                        parentNode.Nodes.Remove(m3c)
                    End If
                Catch ex As Exception
                End Try
            Next

        Catch ex As Exception
        End Try
    End Sub

End Class
