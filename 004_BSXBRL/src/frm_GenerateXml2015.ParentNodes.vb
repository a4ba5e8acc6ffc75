' Builds a taxonomy tree in the tgv_Taxonomy grid from a flat DataTable by recursing depth-first
' down ParentID links. Each created node carries an ArrayList Tag, starting with the row ID, plus
' settings looked up in Sheet_Setting by the node's full path. It also gets two balance cells
' filled from Balances and adjusted by Adjustments. Every node is mirrored as a row in
' dt_taxonomy, numbered by the shared _rowCounter. Its index path is recorded in _itemIndexes and
' _conceptIndexes, and IDs already in _conceptIndexes are written to _xmlBuilder. Errors are
' swallowed at row level and at call level, so a bad row is skipped rather than stopping the
' build.
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports AdvancedDataGridView
Imports CefSharp
Imports CefSharp.WinForms
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraRichEdit.API.Native
Imports DevExpress.XtraSpreadsheet.Commands
Imports Ionic.Zip
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Imports System.Xml.Schema
Imports System.Data.OleDb
Imports System.Web.Services.Description
Imports System.Web.Services
Imports SgmlReaderDll

Imports Web.Ziper.Core
Imports App
Partial Public Class frm_GenerateXml2015
    Inherits Form

#Region "Generate Start ==============Save_Excel"
    Private Sub BuildTaxonomyNodes(parentNode As TreeGridNode, nodeId As Integer, sourceTable As DataTable, parentRowId As Integer, Optional rowIndex As Integer = 0, Optional parentLabel As String = "", Optional extraValue As String = "")

        Try
            ' Both branches run the same expansion block while IsNodeLoaded is false for the
            ' parent's ID; only the branch with direct children goes on to add nodes.
            If sourceTable.Select("ParentID = " & nodeId).Length > 0 Then
                If Not IsNodeLoaded(CInt(Val(parentNode.Tag(0)))) Then
                    For Each r_td As DataRow In sourceTable.Select("parentid_vol = '" & parentRowId & "'", "ID ASC")
                        ' _expandedNodes is a shared field, and a recursive call replaces it with
                        ' a new list. The For Each below still walks the list it started with,
                        ' because the collection expression is evaluated once.
                        _expandedNodes = New ArrayList
                        For Each r0_td As DataRow In sourceTable.Select("RootID = " & r_td("ID"), "ID ASC")
                            _expandedNodes.Add(r0_td("ID"))
                        Next
                        ' Each ID gathered under RootID is recursed with the same parentNode, so
                        ' those subtrees attach beside the parent's own children rather than under
                        ' a new node.
                        For Each childId As Integer In _expandedNodes
                            BuildTaxonomyNodes(parentNode, childId, sourceTable, CStr(parentNode.Tag(0)), 0, rowIndex, CStr(parentNode.Cells(1).Value), extraValue)
                        Next
                        If parentNode.HasChildren Then
                            parentNode.DefaultCellStyle.BackColor = Color.LightGray
                        End If
                    Next
                End If

                ' Direct children are taken in the order DataTable.Select returns them, since no
                ' sort is given here, unlike the ID ASC used above.
                For Each r As DataRow In sourceTable.Select("ParentID = " & nodeId)
                    Try

                        parentNode.Nodes.Add(r("row_name"))
                        Dim e1 As TreeGridNode = parentNode.Nodes(parentNode.Nodes.Count - 1)
                        e1.Tag = New ArrayList
                        ' Cells(0) shows _rowCounter + 1, which becomes this node's counter value
                        ' once it is incremented after the node is filled.
                        e1.Cells(0).Value = _rowCounter + 1
                        e1.Tag.Add(r("ID"))
                        ' The full path label is the lookup key into Sheet_Setting. Single quotes
                        ' are doubled below so the label is a valid filter literal.
                        Dim labelname As String = tgv_Taxonomy.FullPath(e1, "")
                        e1.Cells(2).Value = LCase(Trim(r("cal")))

                        If ModelDataSet.Tables("Sheet_Setting").Select("setting = '" & Replace(labelname, "'", "''") & "'").Length > 0 Then
                            Dim r0 As DataRow = ModelDataSet.Tables("Sheet_Setting").Select("setting = '" & Replace(labelname, "'", "''") & "'")(0)
                            ' Both branches give Tag the same nine slots: 0 ID, 1 head name, 2
                            ' title, 3 meta, 4 path label, 5 headerCell15, 6 headerCell16, 7 raw
                            ' AX_HeadName, 8 decimals. Slot 1 holds one of the two marker strings
                            ' in lowercase when AX_HeadName matches it case-insensitively,
                            ' otherwise the raw value.
                            If LCase(Trim(r("AX_HeadName"))) = "xbrl_mutilprply" Then
                                e1.Tag.Add("xbrl_mutilprply")
                            ElseIf LCase(Trim(r("AX_HeadName"))) = "xbrl_mutilscprply" Then
                                e1.Tag.Add("xbrl_mutilscprply")
                            Else
                                e1.Tag.Add(r("AX_HeadName"))
                            End If
                            ' Val turns blank or non-numeric settings into 0, the same values the
                            ' no-setting branch stores.
                            e1.Tag.Add(Val(CStr(r0("title"))))
                            e1.Tag.Add(Val(CStr(r0("meta"))))
                            e1.Tag.Add(labelname)
                            e1.Tag.Add(r("headerCell15"))
                            e1.Tag.Add(r("headerCell16"))
                            e1.Tag.Add(r("AX_HeadName"))
                            e1.Tag.Add(Val(CStr(r0("decimals"))))
                            ' A non-blank cal in the setting wins. Otherwise Cells(4) is Cells(6)
                            ' with any tab-prefixed Regions, Types, Subclassifications, dimensions
                            ' or Segments suffix removed.
                            If Trim(r0("cal")) <> "" Then
                                e1.Cells(4).Value = Trim(r0("cal"))
                            Else
                                e1.Cells(4).Value = Replace(Replace(Replace(Replace(Replace(Trim(e1.Cells(6).Value), vbTab & "Regions", ""), vbTab & "Types", ""), vbTab & "Subclassifications", ""), vbTab & "dimensions", ""), vbTab & "Segments", "")
                            End If
                        Else
                            If LCase(Trim(r("AX_HeadName"))) = "xbrl_mutilprply" Then
                                e1.Tag.Add("xbrl_mutilprply")
                            ElseIf LCase(Trim(r("AX_HeadName"))) = "xbrl_mutilscprply" Then
                                e1.Tag.Add("xbrl_mutilscprply")
                            Else
                                e1.Tag.Add(r("AX_HeadName"))
                            End If
                            ' With no matching setting, title, meta and decimals default to 0 so
                            ' later readers of Tag still find nine entries.
                            e1.Tag.Add(0)
                            e1.Tag.Add(0)
                            e1.Tag.Add(labelname)
                            e1.Tag.Add(r("headerCell15"))
                            e1.Tag.Add(r("headerCell16"))
                            e1.Tag.Add(r("AX_HeadName"))
                            e1.Tag.Add(0)
                            e1.Cells(4).Value = Replace(Replace(Replace(Replace(Replace(Trim(e1.Cells(6).Value), vbTab & "Regions", ""), vbTab & "Types", ""), vbTab & "Subclassifications", ""), vbTab & "dimensions", ""), vbTab & "Segments", "")
                        End If


                        FillRootNodeCells(e1)


                        ' The node is shaded grey only when explicit_state contains all three
                        ' phrases.
                        If LCase(Trim(r("explicit_state"))).Contains("الحركة في البيان") = True And
                         LCase(Trim(r("explicit_state"))).Contains("جدول موزع طبقا لأسلوب المساهمة") = True And
                         LCase(Trim(r("explicit_state"))).Contains("جدول موزع طبقا لأسلوب المساهمة في حقوق الملكية") = True Then
                            e1.DefaultCellStyle.BackColor = Color.LightGray
                        End If

                        ' Only the first node seen for a given Tag(0) keeps its index path.
                        If _itemIndexes(e1.Tag(0)) Is Nothing Then
                            _itemIndexes.Add(e1.Tag(0), tgv_Taxonomy.FullIndexPath(e1))
                        End If
                        ' A repeated ID keeps its first index path, and the duplicate is logged to
                        ' _xmlBuilder as "ID | row_name | parent label" on its own line.
                        If _conceptIndexes(r("ID")) Is Nothing Then
                            _conceptIndexes.Add(r("ID"), tgv_Taxonomy.FullIndexPath(e1))
                        Else
                            _xmlBuilder.Append(r("ID") & " | " & r("row_name") & " | " & e1.Parent.Cells(1).Value & vbCrLf)
                        End If

                        Try
                            ' Each balance cell is cleared first, so it stays empty when no
                            ' Balances row matches or the lookup throws.
                            e1.Cells(21).Value = ""
                            If ModelDataSet.Tables("Balances").Select("ID = " & CStr(e1.Tag(0)) & " AND Period = " & AppSettings.DefaultDateFormat).Length > 0 Then
                                Dim prevRow As DataRow = ModelDataSet.Tables("Balances").Select("ID = " & CStr(e1.Tag(0)) & " AND Period = " & AppSettings.DefaultDateFormat)(0)
                                e1.Cells(21).Value = Trim(prevRow("Balance"))
                            End If
                        Catch exPrev As Exception
                        End Try
                        Try
                            e1.Cells(22).Value = ""
                            If ModelDataSet.Tables("Balances").Select("ID = " & CStr(e1.Tag(0)) & " AND Period = " & AppSettings.DefaultNumberFormat).Length > 0 Then
                                Dim currRow As DataRow = ModelDataSet.Tables("Balances").Select("ID = " & CStr(e1.Tag(0)) & " AND Period = " & AppSettings.DefaultNumberFormat)(0)
                                e1.Cells(22).Value = Trim(currRow("Balance"))
                            End If
                        Catch exCurr As Exception
                        End Try

                        ' Adjustments are added onto the balance with Val, so an empty cell counts
                        ' as 0. For example, a balance of "100" with amounts 20 and -5 gives 115.
                        For Each adjRow As DataRow In ModelDataSet.Tables("Adjustments").Select("ID = " & CStr(e1.Tag(0)) & " AND Period = " & AppSettings.DefaultDateFormat)
                            e1.Cells(21).Value = Val(e1.Cells(21).Value) + Val(adjRow("Amount"))
                        Next
                        For Each adjRow As DataRow In ModelDataSet.Tables("Adjustments").Select("ID = " & CStr(e1.Tag(0)) & " AND Period = " & AppSettings.DefaultNumberFormat)
                            e1.Cells(22).Value = Val(e1.Cells(22).Value) + Val(adjRow("Amount"))
                        Next

                        ' The counter is advanced before the child recursion, giving a pre-order
                        ' numbering where a parent precedes its descendants.
                        _rowCounter += 1
                        ' The dt_taxonomy row records the parent's ID from its Tag(0) and the
                        ' parent's sequence number from Cells(0), linking rows the same way the
                        ' tree does. The first adjusted balance is stored as a number.
                        dt_taxonomy.Rows.Add(_rowCounter, Val(r("ID")), e1.Parent.Tag(0), Val(r("Level")), r("row_name"), r("concept"), r("type_vol"), e1.Tag(0), parentLabel, "", extraValue, Val(CStr(e1.Cells(21).Value)), r("cal"), e1.Parent.Cells(0).Value)
                        ' AcceptChanges marks the new row as unchanged, so the table carries no
                        ' pending additions.
                        dt_taxonomy.AcceptChanges()
                        ' Recursion uses this row's ID as the next ParentID, and stops when no row
                        ' has this ID as its ParentID.
                        BuildTaxonomyNodes(e1, CInt(r("ID")), sourceTable, parentRowId, _rowCounter, parentLabel, extraValue)
                        If e1.HasChildren Then
                            e1.DefaultCellStyle.BackColor = Color.LightGray
                        End If

                    Catch exRow As Exception
                    End Try
                Next
            Else
                ' A leaf still gets the RootID expansion while IsNodeLoaded is false for the
                ' parent, just as in the branch with children.
                If Not IsNodeLoaded(CInt(Val(parentNode.Tag(0)))) Then
                    For Each r_td As DataRow In sourceTable.Select("parentid_vol = '" & parentRowId & "'", "ID ASC")
                        _expandedNodes = New ArrayList
                        For Each r0_td As DataRow In sourceTable.Select("RootID = " & r_td("ID"), "ID ASC")
                            _expandedNodes.Add(r0_td("ID"))
                        Next

                        For Each childId As Integer In _expandedNodes
                            BuildTaxonomyNodes(parentNode, childId, sourceTable, CStr(parentNode.Tag(0)), 0, rowIndex, CStr(parentNode.Cells(1).Value), extraValue)
                        Next

                        If parentNode.HasChildren Then
                            parentNode.DefaultCellStyle.BackColor = Color.LightGray
                        End If
                    Next
                End If

            End If

        Catch ex As Exception
        End Try
    End Sub

#End Region

End Class
