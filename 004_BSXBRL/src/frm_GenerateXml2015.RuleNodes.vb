' Builds a tree grid of taxonomy elements by recursive descent over a rule table. Each rule row
' whose ExtensionRuleID equals the parent row's ID becomes a child node. For every node it stores
' rule and element-rule metadata in an ArrayList in the node's Tag. It then fills display cells
' from ModelDataSet's element rule, label and data tables for the original and current years, and
' appends a matching row to dt_taxonomy. The form fields _rowCounter, _savePath, _itemIndexes and
' _conceptIndexes keep their values across the recursive calls.
Imports Microsoft.Office.Interop
Imports Brasatia.Download.DownloadFile
Imports System.ComponentModel
Imports Brasatia.FilesUpload
Imports AdvancedDataGridView
Imports Brasatia.Xbrl.Bbrl
Imports Brasatia.Xbrl.GenerateXbrlInstance
Imports Brasatia.Xbrl.GetXbrlPath
Imports Brasatia.Xbrl.Extension
Imports BSXBRL.clsBatchGroup
Imports BSXBRL.clsCodeDoc
Imports Newtonsoft.Json.Linq
Imports System.Security.Principal
Imports Newtonsoft.Json
Imports SGMLReaderDll
Imports CefSharp.WinForms

Partial Public Class frm_GenerateXml2015
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' parentRowId is the dt_taxonomy row number of the parent node; recursion passes the new
    ''' _rowCounter so each added row points to its parent. excludedType filters only this level,
    ''' because recursive calls pass "" and deeper levels take every Type.
    ''' </summary>
    Private Sub PopulateNodes(parentRow As DataRow, parentNode As TreeGridNode, ruleTable As DataTable, Optional excludedType As String = "", Optional parentRowId As Integer = 0)
        Try
            Dim rules() As DataRow
            If excludedType = "" Then
                ' The child rows are ordered by GroupIdentifire, which fixes the order in which
                ' sibling nodes appear in the grid.
                rules = ruleTable.Select("ExtensionRuleID=" & parentRow("ID"), "GroupIdentifire")
            Else
                rules = ruleTable.Select("Type<>'" & excludedType & "' AND ExtensionRuleID=" & parentRow("ID"), "GroupIdentifire")
            End If
            For Each rule As DataRow In rules
                ' A failure while handling one rule abandons only that rule's remaining steps; the
                ' loop moves on to the next sibling.
                Try
                    Dim removeEmpty As Boolean = False
                    ' Label and Reference elements are skipped together with their whole subtree,
                    ' since recursion happens only for nodes that were added.
                    If Trim(rule("ElementName")).Contains("Label") Or Trim(rule("ElementName")).Contains("Reference") Then
                        Continue For
                    End If


                    ' Adding an empty row and then taking the last child is how the newly created
                    ' TreeGridNode is obtained.
                    parentNode.Nodes.Add("")
                    Dim node As TreeGridNode = parentNode.Nodes(parentNode.Nodes.Count - 1)
                    Dim zz As String = CStr(rule("ElementName"))
                    ' For abstract elements the name is cut after its first hyphen, e.g.
                    ' "ifrs-Assets" becomes "Assets". With no hyphen InStr gives 0, so Mid starts
                    ' at 1 and keeps the whole name. _savePath keeps this IndentLevel for later
                    ' data lookups, including those of descendants.
                    If Trim(rule("Abstract")) = "true" Then
                        _savePath = CStr(rule("IndentLevel"))
                        zz = Mid(zz, InStr(zz, "-") + 1)
                    End If
                    node.Cells(0).Value = zz
                    ' The Tag positions are 0 rule ID, 1 value-type tag, 2 MaxLength, 3 MinLength,
                    ' 4 ElementID, 5 Period Type, 6 BalanceType, 7 ElementValueType, 8 Deprecated
                    ' and 9 Essence; other code reading the Tag depends on this order.
                    node.Tag = New ArrayList
                    node.Tag.Add(rule("ID"))
                    Dim elementId As String = CStr(rule("ElementID"))
                    Try
                        node.Cells(0).Value = zz
                        node.Cells(1).Value = Trim(rule("IndentLevel"))
                        ' When an element rule exists, the lengths and the Deprecated flag come
                        ' from it. Otherwise the else branch stores zeros in the same positions.
                        If ModelDataSet.Tables("adoXbrl_ElementRule").Select("ElementName='" & elementId & "'").Length > 0 Then
                            Dim rp As DataRow = ModelDataSet.Tables("adoXbrl_ElementRule").Select("ElementName='" & elementId & "'")(0)
                            ' Duration and Instant are stored in lower case; any other value type
                            ' is stored as it is.
                            If Trim(rule("ElementValueType")) = "Duration" Then
                                node.Tag.add("duration")
                            ElseIf Trim(rule("ElementValueType")) = "Instant" Then
                                node.Tag.add("instant")
                            Else
                                node.Tag.add(rule("ElementValueType"))
                            End If
                            node.Tag.Add(Val(rp("MaxLength")))
                            node.Tag.Add(Val(rp("MinLength")))
                            node.Tag.Add(elementId)
                            node.Tag.add(CStr(rule("Period Type")))
                            node.Tag.add(CStr(rule("BalanceType")))
                            node.Tag.Add(CStr(rule("ElementValueType")))
                            node.Tag.Add(Val(rp("Deprecated")))
                            node.Tag.Add(Val(rule("Essence")))
                            ' The element rule's IndentLevel is used as the description text. If
                            ' it is blank, the name is stripped of its suffixes, so
                            ' "RevenueAbstract" becomes "Revenue".
                            If CStr(rp("IndentLevel")) <> "" Then
                                node.Cells(2).Value = CStr(rp("IndentLevel"))
                            Else
                                node.Cells(2).Value = CStr(node.Cells(0).Value).Replace("Abstract", "").Replace("LineItems", "").Replace("Table", "").Replace("Axis", "").Replace("Member", "")
                            End If
                        Else
                            If Trim(rule("ElementValueType")) = "Duration" Then
                                node.Tag.add("duration")
                            ElseIf Trim(rule("ElementValueType")) = "Instant" Then
                                node.Tag.add("instant")
                            Else
                                node.Tag.add(rule("ElementValueType"))
                            End If
                            node.Tag.Add(0)
                            node.Tag.Add(0)
                            node.Tag.Add(elementId)
                            node.Tag.add(rule("Period Type"))
                            node.Tag.add(rule("BalanceType"))
                            node.Tag.Add(rule("ElementValueType"))
                            node.Tag.Add(0)
                            node.Tag.Add(Val(rule("Essence")))
                            node.Cells(2).Value = CStr(node.Cells(0).Value).Replace("Abstract", "").Replace("LineItems", "").Replace("Table", "").Replace("Axis", "").Replace("Member", "")
                        End If
                        ' Any exception in this block is swallowed, which can leave the Tag with
                        ' fewer entries than the layout above.
                        FillRootNodeCells(node)
                    Catch ex As Exception
                    End Try

                    Dim hasValue As Decimal = 0
                    Try
                        node.Cells(3).Value = ""
                        node.Cells(4).Value = ""
                        ' The fallback description is taken from adoXbrl_Data only when exactly
                        ' one row matches the name, _savePath and the original year; with zero or
                        ' several matches the plain name is used.
                        If CStr(node.Cells(2).Value) = "" Then
                            If ModelDataSet.Tables("adoXbrl_Data").Select("ElementID='" & zz & "' AND IndentLevel='" & _savePath & "' AND Year=" & App.AppSettings.Original).Length = 1 Then
                                Dim descRow As DataRow = ModelDataSet.Tables("adoXbrl_Data").Select("ElementID='" & zz & "' AND IndentLevel='" & _savePath & "' AND Year=" & App.AppSettings.Original)(0)
                                If CStr(descRow("Description")) <> "" Then
                                    node.Cells(2).Value = CStr(descRow("Description"))
                                Else
                                    node.Cells(2).Value = zz
                                End If
                            Else
                                node.Cells(2).Value = zz
                            End If
                        End If

                        ' Numeric element types (monetary, decimal or shares) are coloured red and
                        ' all others black; nodes that receive children are repainted black after
                        ' recursion.
                        If Trim(rule("ElementType")).Contains("monetary") = False And Trim(rule("ElementType")).Contains("decimal") = False And Trim(rule("ElementType")).Contains("shares") = False Then
                            node.DefaultCellStyle.ForeColor = Color.Black
                        Else
                            node.DefaultCellStyle.ForeColor = Color.Red
                        End If

                        Try
                            node.Cells(5).Value = ""
                            ' Cell 5 gets the first label found for the original year and cell 6
                            ' the first for the current year. hasValue becomes 1 whenever any
                            ' label or data row is found.
                            If ModelDataSet.Tables("adoXbrl_Label").Select("ElementID='" & CStr(node.Tag(0)) & "' AND Year=" & App.AppSettings.Original).Length > 0 Then
                                Dim labelRow As DataRow = ModelDataSet.Tables("adoXbrl_Label").Select("ElementID='" & CStr(node.Tag(0)) & "' AND Year=" & App.AppSettings.Original)(0)
                                node.Cells(5).Value = CStr(labelRow("Label"))
                                hasValue = 1
                            End If
                        Catch ex As Exception
                        End Try

                        Try
                            node.Cells(6).Value = ""
                            If ModelDataSet.Tables("adoXbrl_Label").Select("ElementID='" & CStr(node.Tag(0)) & "' AND Year=" & App.AppSettings.Current).Length > 0 Then
                                Dim labelRow As DataRow = ModelDataSet.Tables("adoXbrl_Label").Select("ElementID='" & CStr(node.Tag(0)) & "' AND Year=" & App.AppSettings.Current)(0)
                                node.Cells(6).Value = CStr(labelRow("Label"))
                                hasValue = 1
                            End If
                        Catch ex As Exception
                        End Try

                        ' All matching data rows are summed into the cell's existing value, so
                        ' original-year rows of 100 and 250 give 350 in cell 7. The current year
                        ' is summed into cell 8 the same way.
                        Dim originalRows() As DataRow = ModelDataSet.Tables("adoXbrl_Data").Select("ElementID='" & CStr(node.Tag(0)) & "' AND Year=" & App.AppSettings.Original)
                        For Each dataRow As DataRow In originalRows
                            node.Cells(7).Value = CDbl(node.Cells(7).Value) + CDbl(dataRow("Value"))
                            hasValue = 1
                        Next
                        Dim currentRows() As DataRow = ModelDataSet.Tables("adoXbrl_Data").Select("ElementID='" & CStr(node.Tag(0)) & "' AND Year=" & App.AppSettings.Current)
                        For Each dataRow As DataRow In currentRows
                            node.Cells(8).Value = CDbl(node.Cells(8).Value) + CDbl(dataRow("Value"))
                            hasValue = 1
                        Next
                    Catch ex As Exception
                    End Try

                    ' The counter is incremented before the row is added, so each row gets a
                    ' unique number that its children receive as parentRowId.
                    _rowCounter += 1
                    dt_taxonomy.Rows.Add(_rowCounter, CDbl(rule("ID")), parentRowId, CDbl(rule("SortOrder")), rule("ElementName"), parentNode.Cells(0).Value, rule("Prefix"), node.Tag(0), "", "", "", hasValue, rule("IndentLevel"), 0, Val(rule("MinLength")), Val(rule("MaxLength")))
                    ' The recursion runs after this node's row has been added, so a parent's
                    ' dt_taxonomy row always comes before its children's rows.
                    PopulateNodes(rule, node, ruleTable, "", _rowCounter)
                    ' A node's index path and _filePrefix are recorded under its rule ID only when
                    ' no entry exists yet, so the first occurrence reached in depth-first order is
                    ' the one kept.
                    If node.HasChildren Then
                        node.DefaultCellStyle.ForeColor = Color.Black
                        If _itemIndexes(CStr(node.Tag(0))) Is Nothing Then _itemIndexes.Add(CStr(node.Tag(0)), tgv_Taxonomy.FullIndexPath(node))
                        If _conceptIndexes(CStr(node.Tag(0))) Is Nothing Then _conceptIndexes.Add(CStr(node.Tag(0)), _filePrefix)
                    ElseIf removeEmpty Then
                        parentNode.Nodes.Remove(node)
                    Else
                        If _itemIndexes(CStr(node.Tag(0))) Is Nothing Then _itemIndexes.Add(CStr(node.Tag(0)), tgv_Taxonomy.FullIndexPath(node))
                        If _conceptIndexes(CStr(node.Tag(0))) Is Nothing Then _conceptIndexes.Add(CStr(node.Tag(0)), _filePrefix)
                    End If
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try
    End Sub
End Class
