' Rolls amounts up a tree grid by following a separate calculation tree. For a changed node it
' sums the current and previous amounts of each sibling in its calculation group that has a
' matching display row, writes the totals to the group's own row, logs them into several
' DataTables, and can repeat one level higher. GetAmnt, GetActualAmnt and GetAmnt1 add into two
' ByRef running totals, so callers seed the totals and call them once per term. A calculation cell
' containing "(C+)" or "(C-)" on a node with children redirects the read to the node named by the
' rest of that text. Lookups go through GetNode, GetNodeByName, GetCalcNodeByName and
' ResolveTargetNode, and DtDel, PrevDtDel, Prevdt, TagTable and LvlOfRounding are form-level state
' shared with the rest of the class.
Partial Public Class frm_TagNotes
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Recomputes the totals for the calculation group that contains the node given by id, or by
    ''' child when supplied, which skips the id lookup. It then pushes them upward by recursing on
    ''' the group's own row. Any exception ends the whole update silently through the empty Catch,
    ''' including a lookup that returns Nothing.
    ''' </summary>
    Private Sub WriteNodeAmounts(ByVal id As Integer, Optional ByVal child As AdvancedDataGridView.TreeGridNode = Nothing)
        Try
            Dim nd As AdvancedDataGridView.TreeGridNode
            If child Is Nothing Then
                nd = GetNode(id, Nothing)
            Else
                nd = child
            End If
            Dim Parent As AdvancedDataGridView.TreeGridNode
            ' Display-side container under which sibling rows are searched by name; its cell also
            ' names the calculation parent.
            Parent = ResolveTargetNode(nd)

            Dim CalParent As AdvancedDataGridView.TreeGridNode
            ' The calculation tree is searched in two steps: first the entry named by the target
            ' container's cell at the top level, then the entry named by this node's cell beneath
            ' it.
            CalParent = GetCalcNodeByName(CStr(Parent.Cells(AppHelpers.EnumLookup.GetInt(324536)).Value), Nothing)
            Dim CalNode As AdvancedDataGridView.TreeGridNode
            CalNode = GetCalcNodeByName(CStr(nd.Cells(AppHelpers.EnumLookup.GetInt(324540)).Value), CalParent)

            Dim CalChild As AdvancedDataGridView.TreeGridNode

            ' The calculation node's parent is the group whose children are the terms of the sum,
            ' and its Nodes drive the loop below.
            CalChild = CalNode.Parent

            ' Both totals start from lookup constants and are passed ByRef, so GetAmnt adds or
            ' subtracts each term in place.
            Dim currentamount As Double = AppHelpers.EnumLookup.GetConstant(324544)
            Dim previousAmount As Double = AppHelpers.EnumLookup.GetConstant(324552)
            For Each CalChild1 As AdvancedDataGridView.TreeGridNode In CalChild.Nodes

                Dim ChildTreeNode As AdvancedDataGridView.TreeGridNode
                ' Each calculation term is matched by name to a display row under Parent; a term
                ' with no such row is skipped and contributes nothing.
                ChildTreeNode = GetNodeByName(CStr(CalChild1.Cells(AppHelpers.EnumLookup.GetInt(324560)).Value), Parent, AppHelpers.EnumLookup.GetInt(324564) <> 0)
                If Not ChildTreeNode Is Nothing Then
                    ' Passing the found node makes GetAmnt use it directly; the id argument is
                    ' only read when the node is Nothing.
                    GetAmnt(CInt(CDbl(AppHelpers.NodeAccessor.GetCells(ChildTreeNode)(AppHelpers.EnumLookup.GetInt(324576)))), currentamount, previousAmount, ChildTreeNode)
                End If
            Next

            ' The totals are written and propagated only when the group's cell equals the lookup
            ' string; otherwise the climb stops here.
            If AppHelpers.NodeAccessor.GetCells(CalNode.Parent)(AppHelpers.EnumLookup.GetInt(324588)) = AppHelpers.ManifestDataHolder.GetString2(12221) Then
                Dim CalChildRow As AdvancedDataGridView.TreeGridNode
                ' Finds the display row that represents the group itself, by the group's name,
                ' under the same target container as the starting node.
                CalChildRow = GetNodeByName(CStr(CalChild.Cells(AppHelpers.EnumLookup.GetInt(324596)).Value), ResolveTargetNode(nd), AppHelpers.EnumLookup.GetInt(324600) <> 0)
                CalChildRow.Cells(AppHelpers.EnumLookup.GetInt(324604)).Value = currentamount
                CalChildRow.Cells(AppHelpers.EnumLookup.GetInt(324608)).Value = previousAmount
                CalChildRow.Cells(AppHelpers.EnumLookup.GetInt(324612)).Value = CStr(CalChild.Cells(AppHelpers.EnumLookup.GetInt(324616)).Value)

                ' Empties two tables held in the row's cell array before the adds below.
                CType(AppHelpers.NodeAccessor.GetCells(CalChildRow)(AppHelpers.EnumLookup.GetInt(324628)), DataTable).Rows.Clear()
                CType(AppHelpers.NodeAccessor.GetCells(CalChildRow)(AppHelpers.EnumLookup.GetInt(324640)), DataTable).Rows.Clear()

                ' Each add builds a six-value row: a lookup integer, a value read by late-bound
                ' property name from the row's cell array and converted through String to Double,
                ' the amount, an empty string, the row's cell text upper-cased, and another empty
                ' string.
                CType(AppHelpers.NodeAccessor.GetCells(CalChildRow)(AppHelpers.EnumLookup.GetInt(324652)), DataTable).Rows.Add(AppHelpers.EnumLookup.GetInt(324664), CDbl(CStr(CallByName(AppHelpers.NodeAccessor.GetCells(CalChildRow), AppHelpers.ManifestDataHolder.GetString2(446219), CallType.Get, AppHelpers.EnumLookup.GetInt(324680)))), currentamount, "", UCase(CStr(CalChildRow.Cells(AppHelpers.EnumLookup.GetInt(324696)).Value)), "")

                CType(AppHelpers.NodeAccessor.GetCells(CalChildRow)(AppHelpers.EnumLookup.GetInt(324712)), DataTable).Rows.Add(AppHelpers.EnumLookup.GetInt(324724), CDbl(CStr(CallByName(AppHelpers.NodeAccessor.GetCells(CalChildRow), AppHelpers.ManifestDataHolder.GetString2(446219), CallType.Get, AppHelpers.EnumLookup.GetInt(324740)))), previousAmount, "", UCase(CStr(CalChildRow.Cells(AppHelpers.EnumLookup.GetInt(324756)).Value)), "")

                ' The form-level tables receive entries on every propagation step, so one call can
                ' append one row for each level climbed.
                PrevDtDel.Rows.Add(CDbl(AppHelpers.NodeAccessor.GetCells(CalChildRow)(AppHelpers.EnumLookup.GetInt(324780))), "")

                DtDel.Rows.Add(CDbl(AppHelpers.NodeAccessor.GetCells(CalChildRow)(AppHelpers.EnumLookup.GetInt(324804))), "")

                Prevdt.Rows.Add(AppHelpers.EnumLookup.GetInt(324820), CDbl(CStr(CallByName(AppHelpers.NodeAccessor.GetCells(CalChildRow), AppHelpers.ManifestDataHolder.GetString2(446219), CallType.Get, AppHelpers.EnumLookup.GetInt(324836)))), previousAmount, "", UCase(CStr(CalChildRow.Cells(AppHelpers.EnumLookup.GetInt(324852)).Value)), "")

                TagTable.Rows.Add(AppHelpers.EnumLookup.GetInt(324868), CDbl(CStr(CallByName(AppHelpers.NodeAccessor.GetCells(CalChildRow), AppHelpers.ManifestDataHolder.GetString2(446219), CallType.Get, AppHelpers.EnumLookup.GetInt(324884)))), currentamount, "", UCase(CStr(CalChildRow.Cells(AppHelpers.EnumLookup.GetInt(324900)).Value)), "")

                ' Recurses with the group row as the new node, so the next group up is summed
                ' using the total just written; the climb ends when the check above fails or a
                ' lookup throws.
                WriteNodeAmounts(CInt(CDbl(AppHelpers.NodeAccessor.GetCells(CalChildRow)(AppHelpers.EnumLookup.GetInt(324916)))), CalChildRow)

            End If

        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Adds or subtracts one node's two amounts into the running totals. A leaf contributes its own
    ''' cells, and a node with children contributes the child picked by FindMatchingChildNode. If
    ''' the compared cell equals neither constant, or no child matches, the totals stay unchanged.
    ''' </summary>
    Public Sub GetAmnt1(id As Integer, ByRef Amount As Double, ByRef Amount1 As Double)
        Dim nd As AdvancedDataGridView.TreeGridNode
        nd = GetNode(id, Nothing)
        If nd.HasChildren = False Then
            If CDbl(AppHelpers.NodeAccessor.GetCells(nd)(AppHelpers.EnumLookup.GetInt(324928))) = AppHelpers.EnumLookup.GetConstant(324932) Then
                Amount = Amount + CDbl(nd.Cells(AppHelpers.EnumLookup.GetInt(324940)).Value)
                Amount1 = Amount1 + CDbl(nd.Cells(AppHelpers.EnumLookup.GetInt(324944)).Value)
            ElseIf CDbl(AppHelpers.NodeAccessor.GetCells(nd)(AppHelpers.EnumLookup.GetInt(324956))) = AppHelpers.EnumLookup.GetConstant(324960) Then
                Amount = Amount - CDbl(nd.Cells(AppHelpers.EnumLookup.GetInt(324968)).Value)
                Amount1 = Amount1 - CDbl(nd.Cells(AppHelpers.EnumLookup.GetInt(324972)).Value)
            End If
        Else
            Dim Parent As AdvancedDataGridView.TreeGridNode
            ' Despite the variable name this is a child of the node, chosen by the "(C+)" name
            ' match.
            Parent = FindMatchingChildNode(id)
            If Not Parent Is Nothing Then
                If CDbl(AppHelpers.NodeAccessor.GetCells(Parent)(AppHelpers.EnumLookup.GetInt(324984))) = AppHelpers.EnumLookup.GetConstant(324988) Then
                    Amount = Amount + CDbl(Parent.Cells(AppHelpers.EnumLookup.GetInt(324996)).Value)
                    Amount1 = Amount1 + CDbl(Parent.Cells(AppHelpers.EnumLookup.GetInt(325000)).Value)
                ElseIf CDbl(AppHelpers.NodeAccessor.GetCells(Parent)(AppHelpers.EnumLookup.GetInt(325012))) = AppHelpers.EnumLookup.GetConstant(325016) Then
                    Amount = Amount - CDbl(Parent.Cells(AppHelpers.EnumLookup.GetInt(325024)).Value)
                    Amount1 = Amount1 - CDbl(Parent.Cells(AppHelpers.EnumLookup.GetInt(325028)).Value)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the first lookup integer if any of six cells, trimmed and upper-cased, equals "1",
    ''' "ABSTRACT", "HEADER", "SUBHEADER", "MAIN" or "SUB", and the second otherwise. Or does not
    ''' short-circuit, so all six cells are read on every call.
    ''' </summary>
    Private Function CheckNodeFlags(ByVal nd As AdvancedDataGridView.TreeGridNode) As Integer
        If Trim(UCase(CStr(nd.Cells(AppHelpers.EnumLookup.GetInt(325032)).Value))) = UCase("1") Or Trim(UCase(CStr(nd.Cells(AppHelpers.EnumLookup.GetInt(325044)).Value))) = UCase("abstract") Or Trim(UCase(CStr(nd.Cells(AppHelpers.EnumLookup.GetInt(325056)).Value))) = UCase("header") Or Trim(UCase(CStr(nd.Cells(AppHelpers.EnumLookup.GetInt(325068)).Value))) = UCase("Subheader") Or Trim(UCase(CStr(nd.Cells(AppHelpers.EnumLookup.GetInt(325080)).Value))) = UCase("main") Or Trim(UCase(CStr(nd.Cells(AppHelpers.EnumLookup.GetInt(325092)).Value))) = UCase("sub") Then
            Return AppHelpers.EnumLookup.GetInt(325104)
        Else
            Return AppHelpers.EnumLookup.GetInt(325108)
        End If
    End Function

    ''' <summary>
    ''' Uses the same redirect as GetAmnt but always adds both amounts and ignores the sign cell.
    ''' Example: a calculation cell of " total(c+) " becomes "TOTAL(C+)" after Trim and UCase, then
    ''' "TOTAL" once the marker is removed, and that name is looked up under the node's target
    ''' container.
    ''' </summary>
    Public Sub GetActualAmnt(ByVal id As Integer, ByRef Amount As Double, ByRef Amount1 As Double, Optional nd As AdvancedDataGridView.TreeGridNode = Nothing)
        Dim Nd1 As AdvancedDataGridView.TreeGridNode
        If Not nd Is Nothing Then
            Nd1 = nd
        Else
            Nd1 = GetNode(id, Nothing)
        End If

        Dim cal As String = UCase(Trim(CStr(Nd1.Cells(AppHelpers.EnumLookup.GetInt(325112)).Value)))
        Dim Parent As String
        ' The redirect happens only for nodes with children, so a leaf always supplies its own
        ' amounts. "(C+)" and "(C-)" are handled identically here; only the marker text removed
        ' differs.
        If CStr(cal).Contains("(C+)") And Nd1.HasChildren Then
            Parent = Replace(CStr(cal), "(C+)", "")
            Nd1 = GetNodeByName(CStr(Parent), ResolveTargetNode(Nd1), AppHelpers.EnumLookup.GetInt(325116) <> 0)
        ElseIf CStr(cal).Contains("(C-)") And Nd1.HasChildren Then
            Parent = Replace(CStr(cal), "(C-)", "")
            Nd1 = GetNodeByName(CStr(Parent), ResolveTargetNode(Nd1), AppHelpers.EnumLookup.GetInt(325120) <> 0)
        End If

        ' Cells are converted through String to Double, so non-numeric text, including an empty
        ' string, throws InvalidCastException to the caller.
        Amount = Amount + CDbl(CStr(Nd1.Cells(AppHelpers.EnumLookup.GetInt(325124)).Value))
        Amount1 = Amount1 + CDbl(CStr(Nd1.Cells(AppHelpers.EnumLookup.GetInt(325128)).Value))
    End Sub

    ''' <summary>
    ''' Uses the same lookup and redirect as GetActualAmnt, but subtracts both amounts when the
    ''' compared cell of the resolved node equals the lookup constant. The sign test reads the
    ''' redirected node, not the one passed in.
    ''' </summary>
    Public Sub GetAmnt(ByVal id As Integer, ByRef Amount As Double, ByRef Amount1 As Double, Optional nd As AdvancedDataGridView.TreeGridNode = Nothing)
        Dim Nd1 As AdvancedDataGridView.TreeGridNode
        If Not nd Is Nothing Then
            Nd1 = nd
        Else
            Nd1 = GetNode(id, Nothing)
        End If

        Dim cal As String = UCase(Trim(CStr(Nd1.Cells(AppHelpers.EnumLookup.GetInt(325132)).Value)))
        Dim Parent As String
        If CStr(cal).Contains("(C+)") And Nd1.HasChildren Then
            Parent = Replace(CStr(cal), "(C+)", "")
            Nd1 = GetNodeByName(CStr(Parent), ResolveTargetNode(Nd1), AppHelpers.EnumLookup.GetInt(325136) <> 0)
        ElseIf CStr(cal).Contains("(C-)") And Nd1.HasChildren Then
            Parent = Replace(CStr(cal), "(C-)", "")
            Nd1 = GetNodeByName(CStr(Parent), ResolveTargetNode(Nd1), AppHelpers.EnumLookup.GetInt(325140) <> 0)
        End If

        If CDbl(AppHelpers.NodeAccessor.GetCells(Nd1)(AppHelpers.EnumLookup.GetInt(325152))) = AppHelpers.EnumLookup.GetConstant(325156) Then
            Amount = Amount - CDbl(CStr(Nd1.Cells(AppHelpers.EnumLookup.GetInt(325164)).Value))
            Amount1 = Amount1 - CDbl(CStr(Nd1.Cells(AppHelpers.EnumLookup.GetInt(325168)).Value))
        Else
            Amount = Amount + CDbl(CStr(Nd1.Cells(AppHelpers.EnumLookup.GetInt(325172)).Value))
            Amount1 = Amount1 + CDbl(CStr(Nd1.Cells(AppHelpers.EnumLookup.GetInt(325176)).Value))
        End If
    End Sub
    ''' <summary>
    ''' A leaf is first replaced by its parent, so the search always runs over some node's children.
    ''' The "(C+)" test here is case-sensitive and "(C-)" is not handled, so such nodes return
    ''' Nothing.
    ''' </summary>
    Private Function FindMatchingChildNode(ByVal id As Integer) As AdvancedDataGridView.TreeGridNode
        Dim Parent As AdvancedDataGridView.TreeGridNode
        Parent = GetNode(id, Nothing)
        If Parent.HasChildren = False Then
            Parent = Parent.Parent
        End If
        If CStr(Parent.Cells(AppHelpers.EnumLookup.GetInt(325180)).Value).Contains("(C+)") Then
            Dim s As String = UCase(Trim(Replace(CStr(Parent.Cells(AppHelpers.EnumLookup.GetInt(325184)).Value), "(C+)", "")))
            ' Scans child indexes over the range set by the lookup values. It returns the first
            ' child whose name equals the stripped, upper-cased text and whose other two cells
            ' contain neither "_abstract" nor "_heading", both matched case-sensitively.
            For i As Integer = Parent.Nodes.Count - AppHelpers.EnumLookup.GetInt(325188) To AppHelpers.EnumLookup.GetInt(325224) Step AppHelpers.EnumLookup.GetInt(325220)
                If Trim(UCase(CStr(Parent.Nodes(i).Cells(AppHelpers.EnumLookup.GetInt(325192)).Value))) = s And Trim(CStr(Parent.Nodes(i).Cells(AppHelpers.EnumLookup.GetInt(325204)).Value)).Contains("_abstract") = False And Trim(CStr(Parent.Nodes(i).Cells(AppHelpers.EnumLookup.GetInt(325212)).Value)).Contains("_heading") = False Then
                    Return Parent.Nodes(i)
                End If
            Next
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Rounds numeric text by splitting it at the decimal point rather than with Math.Round. For
    ''' the two rounding levels tested first it works on the value as given. For any other level it
    ''' scales the value first, rounds it, then divides back. Text without a point is returned as
    ''' is, or divided back.
    ''' </summary>
    Private Function RoundAmountByLevel(ByVal ibk As String) As Double
        If LvlOfRounding = AppHelpers.EnumLookup.GetInt(325228) Or LvlOfRounding = AppHelpers.EnumLookup.GetInt(325232) Then
            If CStr(ibk).Contains(".") Then
                If (CDbl(ibk) >= AppHelpers.EnumLookup.GetConstant(325236)) Then
                    ' The fraction text keeps its point, so for "12.7" Substring from IndexOf(".")
                    ' gives ".7", which parses to 0.7 and is compared with the threshold.
                    If (CDbl(CStr(CStr(ibk).Substring(CStr(ibk).IndexOf(".")))) >= AppHelpers.EnumLookup.GetConstant(325244)) Then
                        ' The integer part is the first IndexOf(".") characters. When the fraction
                        ' reaches the threshold a step is added, moving a non-negative value away
                        ' from zero.
                        Return CDbl(CStr(CStr(ibk).Substring(AppHelpers.EnumLookup.GetInt(325252), CStr(ibk).IndexOf(".")))) + AppHelpers.EnumLookup.GetConstant(325256)
                    Else
                        Return CDbl(CStr(CStr(ibk).Substring(AppHelpers.EnumLookup.GetInt(325264), CStr(ibk).IndexOf("."))))
                    End If
                Else
                    ' A negative value keeps its minus sign in the integer part, so the step is
                    ' subtracted to move it away from zero in that direction.
                    If (CDbl(CStr(CStr(ibk).Substring(CStr(ibk).IndexOf(".")))) >= AppHelpers.EnumLookup.GetConstant(325268)) Then
                        Return CDbl(CStr(CStr(ibk).Substring(AppHelpers.EnumLookup.GetInt(325276), CStr(ibk).IndexOf(".")))) - AppHelpers.EnumLookup.GetConstant(325280)
                    Else
                        Return CDbl(CStr(CStr(ibk).Substring(AppHelpers.EnumLookup.GetInt(325288), CStr(ibk).IndexOf("."))))
                    End If
                End If
            Else
                Return CDbl(ibk)
            End If

        Else
            ' Scaling moves the rounding position, and the result goes back to text so the same
            ' decimal-point split applies.
            ibk = CStr(CDbl(ibk) * AppHelpers.EnumLookup.GetConstant(325292))
            If CStr(ibk).Contains(".") Then
                If (CDbl(ibk) >= AppHelpers.EnumLookup.GetConstant(325300)) Then
                    If (CDbl(CStr(CStr(ibk).Substring(CStr(ibk).IndexOf(".")))) >= AppHelpers.EnumLookup.GetConstant(325308)) Then
                        Return (CDbl(CStr(CStr(ibk).Substring(AppHelpers.EnumLookup.GetInt(325316), CStr(ibk).IndexOf(".")))) + AppHelpers.EnumLookup.GetConstant(325320)) / AppHelpers.EnumLookup.GetConstant(325328)
                    Else
                        Return CDbl(CStr(CStr(ibk).Substring(AppHelpers.EnumLookup.GetInt(325336), CStr(ibk).IndexOf(".")))) / AppHelpers.EnumLookup.GetConstant(325340)
                    End If
                Else
                    If (CDbl(CStr(CStr(ibk).Substring(CStr(ibk).IndexOf(".")))) >= AppHelpers.EnumLookup.GetConstant(325348)) Then
                        Return (CDbl(CStr(CStr(ibk).Substring(AppHelpers.EnumLookup.GetInt(325356), CStr(ibk).IndexOf(".")))) - AppHelpers.EnumLookup.GetConstant(325360)) / AppHelpers.EnumLookup.GetConstant(325368)
                    Else
                        Return CDbl(CStr(CStr(ibk).Substring(AppHelpers.EnumLookup.GetInt(325376), CStr(ibk).IndexOf(".")))) / AppHelpers.EnumLookup.GetConstant(325380)
                    End If
                End If
            Else
                Return CDbl(ibk) / AppHelpers.EnumLookup.GetConstant(325388)
            End If
        End If
    End Function
End Class
