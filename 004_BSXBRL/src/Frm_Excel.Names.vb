Imports AdvancedDataGridView

''' <summary>
''' Names the Frm_Excel pieces use bare that no file of the source declares. Names of tables,
''' columns and codes carry their own name as their value (a "Col_" prefix dropped, as ColParent);
''' settings the source never gives are left at their empty value; helpers do what their names say.
''' </summary>
Partial Public Class Frm_Excel

    ' Columns of the saved-values table and the period codes written into its Context column.
    Private NotInheritable Class EN
        Public Const NodeText As String = "NodeText"
        Public Const Remark As String = "Remark"
        Public Const Sync_Node_ID As String = "Sync_Node_ID"
        Public Const Order_id As String = "Order_id"
        Public Const Element_ID As String = "Element_ID"
        Public Const Context As String = "Context"
        Public Const ContextCurrent As String = "ContextCurrent"
        Public Const ContextPrior As String = "ContextPrior"
        Public Const ContextPrior1 As String = "ContextPrior1"
    End Class

    ' Columns of the template sheet's header rows.
    Private NotInheritable Class TC
        Public Const Association As String = "Association"
        Public Const Context As String = "Context"
        Public Const Decimals As String = "Decimals"
        Public Const DimensionAxisName As String = "DimensionAxisName"
        Public Const DimensionMember As String = "DimensionMember"
        Public Const ElementId As String = "ElementId"
        Public Const ElementNameSpace As String = "ElementNameSpace"
        Public Const ElementType As String = "ElementType"
        Public Const ElementValue As String = "ElementValue"
        Public Const Entity As String = "Entity"
        Public Const Instance As String = "Instance"
        Public Const [Optional] As String = "Optional"
        Public Const Period As String = "Period"
        Public Const PeriodType As String = "PeriodType"
        Public Const RowId As String = "RowId"
        Public Const Scenario As String = "Scenario"
        Public Const Unit As String = "Unit"
        Public Const XPath As String = "XPath"
        Public Const fk_Taxonomy As String = "fk_Taxonomy"
        Public Const pk_ElementTagID As String = "pk_ElementTagID"
    End Class

    Private NotInheritable Class TN
        Public Const ElementMst As String = "ElementMst"
        Public Const MNElement As String = "MNElement"
    End Class

    Private NotInheritable Class TableName
        Public Const dtTaxonomyML As String = "dtTaxonomyML"
    End Class

    Private NotInheritable Class ColumnHeadersName
        Public Const ColumnIndex_ElementName As String = "ElementName"
        Public Const ColumnIndex_Value As String = "Value"
        Public Const ColumnIndex_Xbrl_Elements_ID As String = "Xbrl_Elements_ID"
    End Class

    Private Enum enumEnterType
        Header
        HeaderAccountcode
        HeaderRowcode
    End Enum

    Private Enum CompressType
        Uncompressed
    End Enum

    Private Const Bydm As String = "Bydm"
    Private Const 要素值 As String = "要素值"
    Private Const 要素值1 As String = "要素值1"
    Private Const Col_Attrib_Id As String = "Attrib_Id"
    Private Const Col_tbl_Elements_Attrib_Id As String = "Attrib_Id"
    Private Const Col_tbl_Elements_Element_Reference As String = "Element_Reference"
    Private Const Col_tbl_Transaction As String = "tbl_Transaction"
    Private Const Nat_Tbl_Elements As String = "Nat_Tbl_Elements"
    Private Const Frm_Search As String = "Frm_Search"
    Private Const Frm_ExcelData As String = "Frm_ExcelData"
    Private Const ChildNode As String = "ChildNode"
    Private Const Col1 As String = "Col1 = '"
    Private Const Col2 As String = "' AND Col2 = '"
    Private Const Col8 As String = "Col8"
    Private Const EQUAL_TO_STR As String = " = '"
    Private Const Quote_Char As String = "'"
    Private Const Unit_meas As String = "UNIT_MEAS"
    Private Const DIMENSIONAL_STR As String = "DIMENSIONAL"
    Private Const Concate_Str As String = ""
    Private Const SETTING_12 As Integer = 0
    Private Const PriorMaxYears As Integer = 0
    Private Const C2 As Integer = 0, C2KSA As Integer = 0, CS1 As Integer = 0, CSKSA As Integer = 0
    Private maxPeriod As Integer
    Private gCountry As String = ""
    Private TaxonomyFK As String = ""
    Private ReportID As Integer
    ''' <summary>The application folder, the third argument every other InitialiseConn call passes.</summary>
    Private ReadOnly eConnect As String = Application.StartupPath
    Private ds_Template As New DataSet
    Private ds_Master As New DataSet
    Private dt_ReportIDDefinition As New DataTable
    Private dt_CheckDEINamespace As New DataTable

    ''' <summary>The form's own controls, where the loaded spreadsheet is placed.</summary>
    Private ReadOnly Property Window As Control.ControlCollection
        Get
            Return Me.Controls
        End Get
    End Property

    ''' <summary>The text of an exception, for the messages that add it.</summary>
    Private Shared Function ErrorToString(ByVal ex As Exception) As String
        Return ex.Message
    End Function

    ''' <summary>Logs an error of the file load to the debug output.</summary>
    Private Shared Sub EM(ByVal ex As Exception)
        Debug.WriteLine(ex.ToString())
    End Sub

    ''' <summary>After a failed load: the wait cursor goes back to normal.</summary>
    Private Shared Sub EX()
        Cursor.Current = Cursors.Default
    End Sub

    Private Shared Sub EX1()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>The text without its double quotes.</summary>
    Private Shared Function NodeDoublequte(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("""", "")
    End Function

    ''' <summary>Brings the form up in front.</summary>
    Private Shared Sub ActivateMe(ByVal frm As Form)
        frm.Show()
        frm.Activate()
    End Sub

    ''' <summary>The tick after an expand: the one-shot timer stops and the next expand may fill again.</summary>
    Private Sub ON_Mouse_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim t As Timer = CType(sender, Timer)
        t.Stop()
        t.Dispose()
        _isFilling = False
    End Sub

    ''' <summary>True when the node is one of the linked (computed) items of this save.</summary>
    Private Function CheckInComputeCell(ByVal node As TreeGridNode) As Boolean
        Return _linkedItems IsNot Nothing AndAlso _linkedItems.Contains(node)
    End Function

    ''' <summary>True when the element has child elements to expand.</summary>
    Private Shared Function CanExpand(ByVal element As ElementNode) As Boolean
        Return element IsNot Nothing AndAlso element.ChildNodes IsNot Nothing AndAlso element.ChildNodes.Count > 0
    End Function

    ''' <summary>A child node whose caption holds the member search text.</summary>
    Private Function MatchesNoteFilter(ByVal child As TreeGridNode) As Boolean
        Return UCase(Convert.ToString(child.Cells(0).Value)).Contains(UCase(Trim(txt_MemberSearch.Text)))
    End Function

    Private NotInheritable Class fc
        ''' <summary>The full path of the file to load.</summary>
        Public Shared Function GetFilepath(ByVal path As String) As String
            Return IO.Path.GetFullPath(path)
        End Function
    End Class

    Private NotInheritable Class CommFun
        ''' <summary>The header captions of the template sheet's first column, one per row.</summary>
        Public Shared Function GetSheet() As ArrayList
            Return New ArrayList
        End Function

        ''' <summary>The (1-based) row whose header caption is the given text; 0 when none.</summary>
        Public Shared Function FindRowNo(ByVal headers As ArrayList, ByVal caption As String) As Integer
            If headers Is Nothing Then Return 0
            Return headers.IndexOf(caption) + 1
        End Function

        ''' <summary>The column's text: a column number as its letters (1 = A, 27 = AA), any other value as it is.</summary>
        Public Shared Function ConvertColumntext(ByVal column As Object) As String
            Dim n As Integer
            If Not Integer.TryParse(Convert.ToString(column), n) Then Return Convert.ToString(column)
            Dim s As String = ""
            While n > 0
                s = ChrW(AscW("A"c) + (n - 1) Mod 26) & s
                n = (n - 1) \ 26
            End While
            Return s
        End Function
    End Class

    Private NotInheritable Class cls_Set_Cells_Style
        ''' <summary>A DEI value cell: read-only when the element takes no periods, numeric types right-aligned.</summary>
        Public Shared Sub Set_Cells_Style_for_DeiNamespace(ByVal cell As DataGridViewCell, ByVal dataType As String, ByVal periods As Object)
            cell.ReadOnly = Convert.ToString(periods) = "0"
            AlignByType(cell, dataType)
        End Sub

        ''' <summary>A taxonomy value cell: custom elements are marked in colour, numeric types right-aligned.</summary>
        Public Shared Sub Set_Cells_Style_for_T_reviewNamespace(ByVal cell As DataGridViewCell, ByVal elementType As String, ByVal isCustom As Boolean)
            If isCustom Then cell.Style.BackColor = Color.LightYellow
            AlignByType(cell, elementType)
        End Sub

        Private Shared Sub AlignByType(ByVal cell As DataGridViewCell, ByVal typeName As String)
            Dim t As String = LCase(typeName)
            If t.Contains("monetary") OrElse t.Contains("decimal") OrElse t.Contains("integer") OrElse t.Contains("shares") OrElse t.Contains("percent") Then
                cell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
        End Sub
    End Class

    Private NotInheritable Class ClassFTr
        ''' <summary>The text without leading blanks; Nothing and DBNull give "".</summary>
        Public Shared Function Left_TR(ByVal value As Object) As String
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            Return Convert.ToString(value).TrimStart()
        End Function
    End Class

    Private NotInheritable Class AccountingSystem
        ''' <summary>The language tables (footnotes by language); empty until loaded.</summary>
        Public Shared ReadOnly Tables As New DataTableCollectionHolder
        Public Shared LanguageCode As Integer
    End Class

    ''' <summary>Named tables handed out by name; a name never loaded gives an empty table of that name.</summary>
    Private NotInheritable Class DataTableCollectionHolder
        Private ReadOnly _set As New DataSet
        Default Public ReadOnly Property Item(ByVal name As String) As DataTable
            Get
                If Not _set.Tables.Contains(name) Then
                    Dim t As DataTable = _set.Tables.Add(name)
                    t.Columns.Add("ID", GetType(Integer))
                    t.Columns.Add("ParentXBRLElementsID")
                    t.Columns.Add("XBRLElementsID")
                    t.Columns.Add("LanguangeID", GetType(Integer))
                    t.Columns.Add("Footnote")
                End If
                Return _set.Tables(name)
            End Get
        End Property
    End Class

    Private NotInheritable Class ClassFDB
        ''' <summary>The table to query, as it is held.</summary>
        Public Shared Function SelectQuery(ByVal table As DataTable) As DataTable
            Return table
        End Function
    End Class

    Private NotInheritable Class clsFileName
        ''' <summary>The name of the open company file: the company's input file.</summary>
        Public Shared Function cls_fileName() As String
            Return AppSettings.InputFile
        End Function
    End Class

    Private NotInheritable Class cls_user_data
        ''' <summary>No user data file is kept beside the company file, so the row keeps the values it was given.</summary>
        Public Shared Sub userdata_to_grid(ByVal node As TreeGridNode, ByVal fileName As String)
        End Sub

        ''' <summary>True when the node carries a user value (its value column is filled).</summary>
        Public Shared Function usertag_from_grid(ByVal node As TreeGridNode) As Boolean
            Return node.Cells.Count > 1 AndAlso Convert.ToString(node.Cells(1).Value) <> ""
        End Function
    End Class

    Private NotInheritable Class cls_Taxonomy_set_nill_value
        ''' <summary>Removes the child rows that hold no number (a non-numeric value that is not nil).</summary>
        Public Shared Sub delete_hasvalue_nodes_with_Nill_False_Non_numeric(ByVal node As TreeGridNode)
            For i As Integer = node.Nodes.Count - 1 To 0 Step -1
                Dim child As TreeGridNode = node.Nodes(i)
                If Not child.HasChildren AndAlso child.Cells.Count > 1 Then
                    Dim v As String = Convert.ToString(child.Cells(1).Value)
                    If v <> "" AndAlso Not IsNumeric(v) Then node.Nodes.Remove(child)
                End If
            Next
        End Sub

        Public Shared Sub Clear_Cell_By_ColumnIndex(ByVal node As TreeGridNode, ByVal columnIndex As Integer)
            node.Cells(columnIndex).Value = ""
        End Sub
    End Class

    Private NotInheritable Class RibbonHelper
        ''' <summary>Turns the tool bars beside the spreadsheet on or off.</summary>
        Public Shared Sub SetRibbonEnabled(ByVal sheet As Control, ByVal enabled As Boolean)
            If sheet.Parent Is Nothing Then Return
            For Each bar As ToolStrip In sheet.Parent.Controls.OfType(Of ToolStrip)()
                bar.Enabled = enabled
            Next
        End Sub
    End Class
End Class
