' Fills the account tree grid from a flat table of rows that name their parent by ParentSrNo, then
' handles a few grid and button events. PopulateTree takes one parent row and its grid node. It
' adds a child node for each qualifying child row, fills that node's cells from the form's shared
' data set and source tables, picks an icon, and recurses into the child. The node's Tag holds the
' rule id, and later lookups in the same pass read it. Grid cell 17 is shared with the edit and
' right-click handlers.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports AdvancedDataGridView
Imports Ionic.Zip
Imports System.Data.SqlClient
Imports DevExpress.Utils
Imports DevExpress.XtraSpreadsheet

Partial Public Class frm_NewTagging1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recursive, depth-first: each call handles only the direct children of dr and then calls
    ''' itself for each one. ParentSrNo links must form a tree, because a row that leads back to
    ''' itself would recurse without end. Typ is not read, and the inner call passes no value for
    ''' it.
    ''' </summary>
    Public Sub PopulateTree(ByVal dr As DataRow, ByVal pNode As TreeGridNode, ByVal datatabTree As DataTable, Optional ByVal Typ As String = "SubItem")
        Dim drs() As DataRow
        ' Picks the rows of datatabTree whose ParentSrNo equals the SrNo of the parent row, in Sorder
        ' order, so siblings appear in the grid in that order.
        drs = datatabTree.Select(" ParentSrNo ='" & Trim(dr("SrNo")) & "'", "Sorder")
        Dim i As Integer
        ' Each child has its own Try, so a failing row is logged and reported and the loop moves
        ' on to the next sibling. A node already added for the failing row stays in the grid, half
        ' filled.
        For i = 0 To drs.Length - 1
            Try
                Dim drr As DataRow
                drr = drs(i)

                ' Abstract and "eventories" rows get no node, and their descendants are never
                ' visited, because the recursion happens only further down.
                If Trim(drr("ElementTyp")).ToLower() = "abstract" Or Trim(drr("ElementTyp")).ToLower = "eventories" Then
                    Continue For
                End If
                ' Text-block style element types are shown only when MAIN_FFF is "bsr" in any
                ' casing. In every other mode they are skipped along with their whole subtree.
                If Trim(LCase(MAIN_FFF)) <> "bsr" Then
                    If Trim(drr("ElementTyp")).ToLower() = "textblock" Or Trim(drr("ElementTyp")).ToLower = "table" Or Trim(drr("ElementTyp")).ToLower = "textblocktitle" Or Trim(drr("ElementTyp")).ToLower = "namedetails" Or Trim(drr("ElementTyp")).ToLower = "tableitem" Or Trim(drr("ElementTyp")).ToLower = "textclub" Or Trim(drr("ElementTyp")).ToLower = "textclubitem" Then
                        Continue For
                    End If
                End If

                ' Nodes.Add returns the new node, so sn and ss refer to the same last-added child.
                Dim sn As TreeGridNode = pNode.Nodes.Add("")
                Dim ss As TreeGridNode = pNode.Nodes(pNode.Nodes.Count - 1)
                Dim currentNode As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode

                Dim Elementid As String = Trim(drr("ElementID"))

                ss.Tag = Trim(XRBRL(drr("ruleid")))
                ss.Cells(1).Value = Trim(XRBRL(drr("SrNo")))
                ' The count is taken with the Tag just set, which is the trimmed rule id. fString1
                ' and fString2 stay Nothing when the count is zero, and the "ddd" branch reads
                ' them only under the same fCount > 0 check.
                Dim fCount As Integer = fXRBRLCountDatatable(_dataSet, drr("ElementID"), ss.Tag)
                Dim CnString As DataTable = Nothing
                Dim fString1 As DataTable = Nothing
                Dim CnString1 As DataTable = Nothing
                Dim fString2 As DataTable = Nothing
                If fCount > 0 Then
                    ' Clone copies only the column layout. ImportRow then copies the rows matching
                    ' this element id and rule id into a table that is separate from the shared
                    ' sources.
                    fString1 = _sourceTable.Clone
                    CnString = setSearch(_sourceTable, " id='" & Trim(XRBRL(drr("ElementID"))) & "' and CSID1='" & ss.Tag & "'", "FileSrNO")
                    For Each dRaw As DataRow In CnString.Rows
                        fString1.ImportRow(dRaw)
                    Next

                    fString2 = _sourceCopy.Clone
                    CnString1 = setSearch(_sourceCopy, " id='" & Trim(XRBRL(drr("ElementID"))) & "' and CSID1='" & ss.Tag & "'", "id")
                    For Each dRaw As DataRow In CnString1.Rows
                        fString2.ImportRow(dRaw)
                    Next
                End If

                ' The type code is characters 2 to 4 counting from the end of the element id. For
                ' example, "AbcXYddd1" gives Right 4 = "ddd1", then Left 3 = "ddd". When the code
                ' is "ddd" but fCount is 0, cell 2 is left empty.
                If LCase(Microsoft.VisualBasic.Left(Microsoft.VisualBasic.Right(Trim(XRBRL(drr("ElementID"))), 4), 3)) = "ddd" Then

                    If fCount > 0 Then
                        ' Date item types convert the first matching source value from a number to
                        ' a date. Extended-reference and extended quarterly types instead build a
                        ' "(From … ) to (To … )" text, taking each end from the first tblDropDown
                        ' row that matches this element, rule and concept. When no row matches,
                        ' ConvertToDoubleNeg("") is shown for that end.
                        Select Case LCase(fXRBRLDType(ss, "IC"))
                            Case LCase("DateItemType")
                                ss.Cells(2).Value = NumberToDate(ConvertToDouble(XRBRL(fString1.Rows(0)("Value"))))
                            Case LCase("DateQuarterlyItemType")
                                ss.Cells(2).Value = NumberToDate(ConvertToDouble(XRBRL(fString1.Rows(0)("Value"))))
                            Case LCase(SelItemID("ExtendedReference"))
                                Dim fFor As String = ""
                                Dim drr2() As DataRow
                                drr2 = _dataSet.Tables("tblDropDown").Select("id = '" & Trim(XRBRL(drr("ElementID"))) & "' and CSID1='" & ss.Tag & "' and InConceptID = '" & SelItemID("ToDateDuration") & "'")
                                If drr2.Length > 0 Then
                                    fFor = "(From Date : " & ConvertToDoubleNeg(XRBRL(drr2(0)("Value"))) & ") to "
                                Else
                                    fFor &= "(From Date : " & ConvertToDoubleNeg("") & ") to "
                                End If
                                drr2 = _dataSet.Tables("tblDropDown").Select("id  = '" & Trim(XRBRL(drr("ElementID"))) & "' and CSID1='" & ss.Tag & "' and InConceptID = '" & SelItemID("FromDtDate") & "'")
                                If drr2.Length > 0 Then
                                    fFor &= "(To Date : " & ConvertToDoubleNeg(XRBRL(drr2(0)("Value"))) & ")"
                                Else
                                    fFor &= "(To Date : " & ConvertToDoubleNeg("") & ")"
                                End If
                                ss.Cells(2).Value = fFor
                            Case LCase(SelItemID("ExtendedDateQuarterlyItemType"))
                                Dim fFor As String = ""
                                Dim drr2() As DataRow
                                drr2 = _dataSet.Tables("tblDropDown").Select("id = '" & Trim(XRBRL(drr("ElementID"))) & "' and CSID1='" & ss.Tag & "' and InConceptID = '" & SelItemID("ToDateDuration") & "'")
                                If drr2.Length > 0 Then
                                    fFor = "(From Qtr Date : " & ConvertToDoubleNeg(XRBRL(drr2(0)("Value"))) & ") to "
                                Else
                                    fFor &= "(From Qtr Date : " & ConvertToDoubleNeg("") & ") to "
                                End If
                                drr2 = _dataSet.Tables("tblDropDown").Select("id  = '" & Trim(XRBRL(drr("ElementID"))) & "' and CSID1='" & ss.Tag & "' and InConceptID = '" & SelItemID("FromDtDate") & "'")
                                If drr2.Length > 0 Then
                                    fFor &= "(To Qtr Date : " & ConvertToDoubleNeg(XRBRL(drr2(0)("Value"))) & ")"
                                Else
                                    fFor &= "(To Qtr Date : " & ConvertToDoubleNeg("") & ")"
                                End If
                                ss.Cells(2).Value = fFor
                        End Select
                    End If
                Else
                    ' Any type code other than "ddd" shows the element's value converted to a
                    ' number.
                    ss.Cells(2).Value = ConvertToDouble(XRBRL(fXRBRLValueDatatable(_dataSet, drr("ElementID"), ss.Tag)))

                End If

                Dim adp3 As OleDbDataAdapter
                Dim ds3 As New DataSet
                ' Reads this rule's tblTagging row with FCatId 0. Rows(0) is read without a check,
                ' so a rule with no such row throws here and falls to the outer Catch.
                adp3 = rzLoadUserWiseQuery(_dataSet, "Select Occurs,AcceptValue,TagField,Tuple,Contexts,ElementId,ElementRefId,IsScale from tblTagging where CSID=" & CLng(Val(XRBRL(drr("RuleId")))) & " and FCatId=0", True)
                adp3.Fill(ds3)
                ss.Cells(3).Value = (ds3.Tables(0).Rows(0).Item("Tuple"))

                ss.Cells(5).Value = fXRBRLDType(ss, "LN")
                ss.Cells(6).Value = XRBRL(drr("Sorder"))
                ss.Cells(4).Value = XRBRL(drr("Rulename"))

                ' The Tag is reset to the rule id without trimming. Every later lookup, including
                ' the tblUnitMultiply match and the recursive call's filters, uses this value.
                ss.Tag = XRBRL(drr("Ruleid"))

                ' For the entity-currency element, the country name and the abbreviation are read
                ' from the header rows into n1 and n2. The country comes from the stored value
                ' only when the dictionary maps it to "Primary"; otherwise the dictionary entry
                ' itself is used. An empty child node is then added under this node.
                If LCase(XRBRL(drr("ElementID"))) = LCase(Trim(SelItemID("EntityCurrency"))) Then ' find AC_CountryName, USER_ABRR_NAME from header
                    Dim LFie As String = ""
                    Dim drr2() As DataRow

                    drr2 = _dataSet.Tables("tblDropDown").Select("id ='" & Trim(SelItemID("AC_CountryName")) & "' and CSID1='" & ss.Tag & "' and InConceptID = '" & SelItemID("Header2Falg") & "'")
                    If drr2.Length > 0 Then
                        If fDictionary("AC_CountryName") = "Primary" Then
                            n1 = XRBRL(drr2(0)("Value"))
                        Else
                            n1 = fDictionary("AC_CountryName")
                        End If
                    End If
                    drr2 = _dataSet.Tables("tblDropDown").Select("id ='" & Trim(SelItemID("USER_ABRR_NAME")) & "' and CSID1='" & ss.Tag & "' and InConceptID = '" & SelItemID("Header2Falg") & "'")
                    If drr2.Length > 0 Then
                        n2 = XRBRL(drr2(0)("Value"))
                    End If

                    Dim ss1 As TreeGridNode = ss.Nodes.Add("")
                    Dim ss2 As TreeGridNode = ss.Nodes(ss.Nodes.Count - 1)


                End If

                If LCase(XRBRL(drr("ElementID"))) = LCase(Trim(SelItemID("OperationsDiscontinued"))) Then
                    ' Cell 11 stores the three-character type code worked out above.
                    ss.Cells(11).Value = LCase(Microsoft.VisualBasic.Left(Microsoft.VisualBasic.Right(Trim(XRBRL(drr("ElementID"))), 4), 3))
                Else
                    ss.Cells(11).Value = LCase(Microsoft.VisualBasic.Left(Microsoft.VisualBasic.Right(Trim(XRBRL(drr("ElementID"))), 4), 3))
                End If

                Dim IDD As Integer = fXRBRLDropDownValue(ss, drr("ElementID"))

                ss.Cells(7).Value = IDD

                ss.Cells(8).Value = XRBRL(drr("Levels"))

                ss.Cells(9).Value = XRBRL(drr("ParentSrNo"))


                Dim X1 As Integer = fXRBRLSrNo(ss, XRBRL(drr("ElementID")))


                ' Failures in this block show a message box and close the connection. The outer
                ' loop body then continues, so the icon is still set and the children are still
                ' loaded.
                Try
                    ss.Cells(13).Value = Elementid

                    If LCase(Elementid) = LCase(Trim(SelItemID("AcceptingDeposits"))) Then
                        ss.Cells(13).Style.BackColor = Color.Azure
                    End If

                    ' Rows with type "ddd" keep the default back colour, "lll" rows are shaded
                    ' light blue, and the accepting-deposits element is shaded azure.
                    If LCase(Microsoft.VisualBasic.Left(Microsoft.VisualBasic.Right(Trim(XRBRL(drr("ElementID"))), 4), 3)) = "ddd" Then
                    ElseIf LCase(Microsoft.VisualBasic.Left(Microsoft.VisualBasic.Right(Trim(XRBRL(drr("ElementID"))), 4), 3)) = "lll" Then
                        ss.Cells(13).Style.BackColor = Color.LightBlue
                    End If


                    ss.Cells(16).Value = Trim(XRBRL(drr("AccountingStandard")))

                    ss.Cells(19).Value = Trim(XRBRL(drr("ElementTyp")))

                    ss.Cells(20).Value = Trim(XRBRL(drr("Structure")))


                    ' A blank Structure is passed as "" rather than as its trimmed value. n1 is
                    ' overwritten here, which replaces any country name set above for the currency
                    ' element.
                    If Trim(XRBRL(drr("Structure"))) = "" Then
                        n1 = ConvertToBoolean("")
                    Else
                        n1 = ConvertToBoolean(XRBRL(drr("Structure")))
                    End If

                Catch ex As Exception
                    WriteErrorLog(ex)
                    MsgBox("Error in import excel " & ex.Message)
                    ConnectionString.Close()
                End Try

                ' Icon 0 marks the accepting-deposits element. Icon 1 marks a rule id listed in
                ' tblUnitMultiply, and icon 2 marks every other node.
                If LCase(XRBRL(drr("ElementID"))) = LCase(Trim(SelItemID("AcceptingDeposits"))) Then
                    ss.ImageIndex = 0
                Else
                    If (_dataSet.Tables("tblUnitMultiply").Select("Id='" & Trim(ss.Tag) & "'", "").Length > 0) Then

                        ss.ImageIndex = 1

                    Else
                        ss.ImageIndex = 2
                    End If
                End If

                ' The recursion runs only after this node is fully filled, so parents always
                ' appear with their cells set before their children are added.
                PopulateTree(drr, ss, datatabTree)
            Catch ex As Exception
                WriteErrorLog(ex)

                Dim IMD = ShowError(ShowErrorDB + Err.Description)
                ConnectionString.Close()
            End Try
        Next
    End Sub

    Private Sub OnGradientPaint(sender As Object, e As PaintEventArgs) Handles GradientPanel1.Paint

    End Sub
    Private Sub OnLoadDataClick(sender As Object, e As EventArgs) Handles btn_LoadData.Click
        ImportWordDocument()
    End Sub
    ''' <summary>
    ''' Runs when a cell edit begins, not on validation. It saves cell 17 of the current node into
    ''' _lastValue before the user changes anything.
    ''' </summary>
    Private Sub OnCellValidating(sender As Object, e As DataGridViewCellCancelEventArgs) Handles AccountTree.CellBeginEdit
        _lastValue = XRBRL(AccountTree.CurrentNode.Cells(17).Value)
    End Sub
    Private Sub ShowContextMenu(sender As Object, e As DataGridViewCellMouseEventArgs) Handles AccountTree.CellMouseClick
        ' Comparing the Boolean "Is Nothing" result with 0 is true only when a node is selected.
        ' That guards every later use of CurrentNode.
        If e.Button = Windows.Forms.MouseButtons.Right And AccountTree.CurrentNode Is Nothing = 0 Then
            ' The "open balance" item is shown only when cell 17 maps to the name "Balance.xlsx";
            ' it is hidden for any other path.
            If Trim(WebControlCS.UtilHelper.MapPathPhysic(XRBRL(AccountTree.CurrentNode.Cells(17).Value))) = Trim("Balance.xlsx") Then
                cms1_OpenBal.Visible = 1

            Else
                cms1_OpenBal.Visible = 0
            End If

            ' The menu opens only when cell 17 holds a value, at the position last stored in
            ' _mouseX and _mouseY.
            If XRBRL(AccountTree.CurrentNode.Cells(17).Value) <> "" Then
                ContextMenuShower.ShowMenu(ContextMenuStrip1, AccountTree, _mouseX, _mouseY)
            End If
        End If
    End Sub
End Class
