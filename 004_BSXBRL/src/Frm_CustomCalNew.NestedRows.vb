' Builds the taxonomy tree grid recursively from a flat DataTable in which each row names its
' parent by row id. For each child row, AddNestedTaxonomyRows adds a node and stores its metadata
' in the node's Tag. It records the node's index path in the shared lookups _parentNodePaths and
' _nodeIndexByCode and appends a row to _taxonomyTable. It then recurses on the child's element
' id, so descendants are added depth-first. The shared counter _nodeSequence grows by one per node
' across all levels.
Imports Brasatia.CGST.ENTITY
Imports Brasatia.CGST.DALC
Imports WebControl
Imports System.Text
Imports System.Runtime.InteropServices
Imports WebDock
Imports WinFormAPI.clsCurrencyRoundOf
Imports System.Data.OleDb
Imports MstHtmlEditor
Imports System.Xml.Serialization
Imports Brasatia.Customs.Classes
Imports BSXBRL.Form_Util
Imports System.Media
Imports System.Math
Imports AdvancedDataGridView
Imports System.Text.Encoding
Imports WeifenLuo.WinFormsUI.Docking
Imports System.Web.Script.Serialization
Imports DevExpress.XtraSpreadsheet
Imports Microsoft.Office.Interop
Imports Newtonsoft.Json
Imports DevExpress.XtraEditors
Imports DevExpress.Spreadsheet
Imports System.Data.SqlClient
Imports WinFormAPI

Partial Public Class Frm_CustomCalNew
    Inherits Form


    Private Sub AddNestedTaxonomyRows(parentNodeList As TreeGridNode, parentRowid As Integer, ndtTaxonomy As DataTable, Optional iLevel As Integer = 0, Optional sParentCode As String = "", Optional sParentGroupID As String = "")
        ' The filter joins the parent-column prefix to the id, so parentRowid 5 selects rows whose
        ' parent is 5. With no matches the method does nothing, which ends the recursion at leaf
        ' rows.
        If ndtTaxonomy.Select(strParentrowid + CStr(parentRowid)).Length > 0 Then
            Dim rows As DataRow() = ndtTaxonomy.Select(strParentrowid + CStr(parentRowid))
            For k1 As Integer = 0 To rows.Length - 1
                Dim rowInput As DataRow = rows(k1)
                ' An exception in one row skips that row's remaining steps, including its
                ' descendants if raised before the recursive call, and the loop goes on to the
                ' next row.
                Try
                    Dim node1 As TreeGridNode
                    node1 = parentNodeList.Nodes.Add(rowInput(strELEMENT_NAME))
                    ' Re-reads the node as the last item in the parent's collection, so node1
                    ' refers to the entry just added.
                    node1 = parentNodeList.Nodes.Item(parentNodeList.Nodes.Count - 1)
                    ' Tag is filled in a fixed order: element id, mapped data type, two empty
                    ' strings, full path, table variable name, calculation, raw data type.
                    ' Tag(intZero) below relies on the id being first.
                    node1.Tag = New ArrayList
                    node1.Tag.Add(rowInput(strElement_id))
                    ' The mandatory type is stored as the year-month type and the integer type
                    ' keeps its constant. Any other type is copied unchanged.
                    If App.TextNormalizer.Normalize(CStr(App.SessionState.Clean(rowInput(strLOOKUP_DATA_TYPE)))) = strxmltype_mandatory Then
                        node1.Tag.Add(strxmltype_yearmonth)
                    ElseIf App.TextNormalizer.Normalize(CStr(App.SessionState.Clean(rowInput(strLOOKUP_DATA_TYPE)))) = strxmltype_INTEGER Then
                        node1.Tag.Add(strxmltype_INTEGER)
                    Else
                        node1.Tag.Add(rowInput(strLOOKUP_DATA_TYPE))
                    End If
                    node1.Tag.Add("")
                    node1.Tag.Add("")
                    node1.Tag.Add(tgv_taxonomy.FullPath(node1, ""))
                    node1.Tag.Add(rowInput(strtablevariablename))
                    node1.Tag.Add(rowInput(strLOOKUP_CALCULATION))
                    node1.Tag.Add(rowInput(strLOOKUP_DATA_TYPE))
                    ' Only rows whose group information contains neither strAutomate nor
                    ' strAutomate followed by a space get the default cell style and colour passed
                    ' to ChildNodeAdder.
                    If App.StringMatcher.Contains(App.TextNormalizer.Normalize(CStr(App.SessionState.Clean(rowInput(strGROUP_INFORMATION)))), strAutomate) = False And App.StringMatcher.Contains(App.TextNormalizer.Normalize(CStr(App.SessionState.Clean(rowInput(strGROUP_INFORMATION)))), strAutomate + " ") = False Then
                        App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(node1), App.NodeStyleColorProvider.CreateDefault())
                    End If
                    ' The first node seen for an id keeps its index path. Later nodes with the
                    ' same id leave this entry unchanged.
                    If Not _parentNodePaths.Item(App.KeyConverter.ToKey(node1.Tag(intZero))) Is Nothing Then
                    Else
                        _parentNodePaths.Add(App.KeyConverter.ToKey(node1.Tag(intZero)), tgv_taxonomy.FullIndexPath(node1))
                    End If
                    ' A duplicate element id is not added again. Instead the id, the name and the
                    ' parent's first cell value are appended to _logBuffer.
                    If _nodeIndexByCode.Item(rowInput(strElement_id)) Is Nothing Then
                        _nodeIndexByCode.Add(rowInput(strElement_id), tgv_taxonomy.FullIndexPath(node1))
                    Else
                        _logBuffer.Append(rowInput(strElement_id) & strDelYear & rowInput(strELEMENT_NAME) & strDelYear & node1.Parent.Cells(intZero).Value & App.ManifestDataHolder.GetString2(58765))
                    End If
                    ' The counter counts every node added so far, not the nodes per level.
                    _nodeSequence += intOne
                    _taxonomyTable.Rows.Add(_nodeSequence, App.DoubleConverter.ToDouble(rowInput(strElement_id)), iLevel, App.DoubleConverter.ToDouble(rowInput(App.ManifestDataHolder.GetString2(128536))), rowInput(strELEMENT_NAME), rowInput(strFULLPATH), rowInput(App.ManifestDataHolder.GetString2(28060)), node1.Tag(intZero), sParentCode, "", sParentGroupID, App.NumberConverter.Format(App.SessionState.Clean(node1.Cells(intZero).Value)))
                    _taxonomyTable.AcceptChanges()
                    ' Passes the child's element id as the new parent id and the current sequence
                    ' number as iLevel. The node's row is therefore written before the rows of its
                    ' descendants.
                    AddNestedTaxonomyRows(node1, CInt(rowInput(strElement_id)), ndtTaxonomy, _nodeSequence, sParentCode, sParentGroupID)
                    ' Children exist only after the recursive call, so this check must follow it.
                    If node1.HasChildren Then
                        App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(node1), App.NodeStyleColorProvider.CreateDefault())
                    End If
                Catch ex As Exception
                End Try
            Next
        End If
    End Sub
End Class
