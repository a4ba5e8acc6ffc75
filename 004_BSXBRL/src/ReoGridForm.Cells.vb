Imports unvell.ReoGrid

''' <summary>
''' Cell tests, lambda holders and bare names the ReoGridForm pieces use and no file declares. A row's
''' element sits in the Tag of the row's first cell (FillElementRows), a column's in the Tag of the
''' column's first cell. The bodies of the compiled lambdas are not in the source: each holder does
''' what its name says, over the cell's element and content; a member the code passes to Select hands
''' the cell on.
''' </summary>
Partial Public Class ReoGridForm

    Private Shared Function RowElement(ByVal c As Cell) As ElementNode
        If c Is Nothing Then Return Nothing
        If TypeOf c.Tag Is ElementNode Then Return CType(c.Tag, ElementNode)
        Return TryCast(c.Worksheet.Cells(c.Row, 0).Tag, ElementNode)
    End Function

    Private Shared Function ColumnElement(ByVal c As Cell) As ElementNode
        If c Is Nothing Then Return Nothing
        Return TryCast(c.Worksheet.Cells(0, c.Column).Tag, ElementNode)
    End Function

    Private Shared Function CellText(ByVal c As Cell) As String
        Return Trim(Convert.ToString(c.Data))
    End Function

    Private Shared Function IsNumericElement(ByVal el As ElementNode) As Boolean
        If el Is Nothing Then Return False
        Dim t As String = LCase(el.DataType)
        Return t.Contains("decimal") OrElse t.Contains("monetary") OrElse t.Contains("integer") OrElse t.Contains("shares") OrElse t.Contains("percent")
    End Function

    ''' <summary>True when one of the row's fields names the element (by name or path).</summary>
    Private Shared Function RowNames(ByVal row As DataRow, ByVal el As ElementNode) As Boolean
        If row Is Nothing OrElse el Is Nothing Then Return False
        For Each v As Object In row.ItemArray
            Dim s As String = Convert.ToString(v)
            If s <> "" AndAlso (s = el.ElementName OrElse s = el.FullPath) Then Return True
        Next
        Return False
    End Function

    ''' <summary>A cell of the row's line whose column element the data row names.</summary>
    Private Shared Function CellOfRow(ByVal c As Cell, ByVal row As DataRow) As Boolean
        Return RowNames(row, ColumnElement(c)) OrElse RowNames(row, RowElement(c))
    End Function

    ''' <summary>The element of the cell: its own tag, else its row's element.</summary>
    Private Function ResolveElementNode(ByVal c As Cell) As ElementNode
        Return RowElement(c)
    End Function

    Private Function IsFilledNumericCell(ByVal c As Cell) As Boolean
        Return CellText(c) <> "" AndAlso IsNumeric(CellText(c))
    End Function

    Private Function IsNumericType(ByVal c As Cell) As Boolean
        Return IsNumericElement(RowElement(c))
    End Function

    Private Function IsLeafNumericCell(ByVal c As Cell) As Boolean
        Dim el As ElementNode = RowElement(c)
        Return IsNumericElement(el) AndAlso (el.ChildNodes Is Nothing OrElse el.ChildNodes.Count = 0)
    End Function

    Private Function IsLeafNumericCellWithContent(ByVal c As Cell) As Boolean
        Return IsLeafNumericCell(c) AndAlso CellText(c) <> ""
    End Function

    Private Function IsNumericCellWithFlag(ByVal c As Cell) As Boolean
        Dim el As ElementNode = RowElement(c)
        Return IsNumericElement(el) AndAlso el.Flag_N1 <> 0
    End Function

    Private Function IsPositiveAmountCell(ByVal c As Cell) As Boolean
        Return IsNumeric(CellText(c)) AndAlso Val(CellText(c)) > 0
    End Function

    ''' <summary>The numbered message table is not part of the source: every message is "".</summary>
    Private Shared Function getMsg(ByVal number As Integer) As String
        Return ""
    End Function

    Private Function IsNamedTypeCell(ByVal c As Cell, ByVal typeName As String) As Boolean
        Dim el As ElementNode = RowElement(c)
        Return el IsNot Nothing AndAlso LCase(el.DataType).Contains(typeName)
    End Function

    Private Function IsNamedAmountCell(ByVal c As Cell) As Boolean
        Return IsNamedTypeCell(c, "decimal")
    End Function

    Private Function IsNamedMonetaryCell(ByVal c As Cell) As Boolean
        Return IsNamedTypeCell(c, "monetary")
    End Function

    Private Function IsNamedPercentCell(ByVal c As Cell) As Boolean
        Return IsNamedTypeCell(c, "percent")
    End Function

    Private Function IsNamedSharesCell(ByVal c As Cell) As Boolean
        Return IsNamedTypeCell(c, "shares")
    End Function

    ''' <summary>A flagged cell, or one holding an amount of one unit or more.</summary>
    Private Function HasFlagOrLargeValue(ByVal c As Cell) As Boolean
        Dim el As ElementNode = RowElement(c)
        Return (el IsNot Nothing AndAlso el.Flag_N1 <> 0) OrElse (IsNumeric(CellText(c)) AndAlso Math.Abs(Val(CellText(c))) >= 1)
    End Function

    Private Function HasFlagOrLargeAmount(ByVal c As Cell) As Boolean
        Return HasFlagOrLargeValue(c) AndAlso IsNumericElement(RowElement(c))
    End Function

    ''' <summary>A node whose parent has a display name.</summary>
    Private Function HasParentWithDisplayName(ByVal node As ElementNode) As Boolean
        Return node.ParentNode IsNot Nothing AndAlso Trim(node.ParentNode.DisplayName) <> ""
    End Function

    ''' <summary>The cell left of the given one.</summary>
    Private Function FindCellBefore(ByVal c As Cell) As Cell
        If c Is Nothing OrElse c.Column = 0 Then Return c
        Return c.Worksheet.Cells(c.Row, c.Column - 1)
    End Function

    ''' <summary>The cell right of the given one.</summary>
    Private Function FindCellAfter(ByVal c As Cell) As Cell
        If c Is Nothing Then Return c
        Return c.Worksheet.Cells(c.Row, c.Column + 1)
    End Function

    ''' <summary>An edited cell: numbers go to the row totals, anything else is processed by its row.</summary>
    Private Sub ProcessCellEdit(ByVal c As Cell)
        If IsNumericElement(RowElement(c)) Then
            UpdateRowTotals(c)
        Else
            ProcessCell(c)
        End If
    End Sub

    ''' <summary>Rolls the cell's value up into its parent's total in the same column.</summary>
    Private Sub SumMatchingCells(ByVal c As Cell)
        Dim el As ElementNode = RowElement(c)
        If el Is Nothing OrElse el.ParentNode Is Nothing Then Return
        SumChildValues(ColumnElement(c), el)
    End Sub

    ''' <summary>After the records are read back: the grid is filled again from them.</summary>
    Private Sub AppendGridRows()
        FillGridCells()
    End Sub

    ''' <summary>The element id in a cell tag's text: the text before the first separator.</summary>
    Private Shared Function General_ElementId(ByVal tagText As String) As String
        Return tagText.Split(New Char() {"|"c, "/"c, " "c}, StringSplitOptions.RemoveEmptyEntries).FirstOrDefault()
    End Function

    Private Shared Function Reo_Get_DecendentChild(ByVal node As ElementNode) As ElementNode
        While node IsNot Nothing AndAlso node.ChildNodes IsNot Nothing AndAlso node.ChildNodes.Count > 0
            node = node.ChildNodes(0)
        End While
        Return node
    End Function

    ' The report sheet's name and its first column caption; the source gives neither.
    Private Const Reo_Sheet_Name_Report As String = ""
    Private Const GetColumnNameSheet1 As String = ""
    Private Const gv_strCY1 As String = ""
    Private Const gv_strCY2 As String = ""

    ''' <summary>Its table (the names of this form's string resources) is not part of the source: each is "".</summary>
    Private NotInheritable Class RS
        Public Const ip As String = "", ydp As String = "", ydm As String = "", xp As String = "", xa As String = "", al As String = ""
        Public Const zk As String = "", zi As String = "", zh As String = "", je As String = "", jd As String = "", agr As String = ""
        Public Const ppd As String = "", pap As String = "", gabf As String = "", gabc As String = "", gaay As String = "", gaat As String = ""
        Public Const gaan As String = "", gaaj As String = "", gaag As String = "", gaab As String = "", aiz As String = "", adu As String = "", acv As String = ""
    End Class

    ''' <summary>Its table is not part of the source: each name is "".</summary>
    Private NotInheritable Class Css
        Public Const gbwp As String = "", gbwo As String = ""
    End Class

    Private NotInheritable Class mod_PubFun
        ''' <summary>The numbered message table is not part of the source: every message is "".</summary>
        Public Shared Function getMsg(ByVal number As Integer) As String
            Return ""
        End Function
    End Class

    Private NotInheritable Class clsDeclaration
        Public Const msgTitle As String = ""
    End Class

    Private NotInheritable Class frmMain
        ''' <summary>The back colour of the mandatory-field legend; the source gives none.</summary>
        Public Shared ReadOnly mandatorycolor As Color = Color.Empty
    End Class

    Private NotInheritable Class Designer
        Public Shared Function Get_Value_by_Cell(ByVal c As Cell) As String
            Return Convert.ToString(c.Data)
        End Function

        Public Shared Sub Set_Value_to_cell(ByVal c As Cell, ByVal value As Object)
            c.Data = value
        End Sub
    End Class

    Private NotInheritable Class clsCode
        Public Const Web As String = "Web"

        Public Shared Function CheckColumnIsHidden(ByVal split As SplitContainer) As Boolean
            Return split.Panel2Collapsed
        End Function

        Public Shared Sub ShowColumn(ByVal split As SplitContainer)
            split.Panel2Collapsed = False
        End Sub

        Public Shared Sub FixSplitter(ByVal split As SplitContainer, ByVal isFixed As Boolean)
            split.IsSplitterFixed = isFixed
        End Sub
    End Class

    Private NotInheritable Class GridValidator
        Public Shared Function IsEditing(ByVal sheet As Worksheet) As Boolean
            Return sheet.IsEditing
        End Function
    End Class

    Private NotInheritable Class CellEditor
        Public Shared Function EndEdit(ByVal sheet As Worksheet, ByVal reason As EndEditReason) As Boolean
            Return sheet.EndEdit(reason)
        End Function
    End Class

    Private NotInheritable Class ControlVisibility
        Public Shared Sub Apply(ByVal ctrl As Control, ByVal visible As Boolean)
            ctrl.Visible = visible
        End Sub
    End Class

    ''' <summary>The cells changed since the grid was loaded, each once.</summary>
    Private NotInheritable Class ChangeTracker
        Public Shared ReadOnly Changed As New List(Of Cell)

        Public Shared Sub Track(ByVal c As Cell)
            If c IsNot Nothing AndAlso Not Changed.Contains(c) Then Changed.Add(c)
        End Sub
    End Class

    ''' <summary>The cell tests and pass-through selectors the formatting and totals code hands to Where and Select.</summary>
    Private NotInheritable Class CellSelectorCache
        Public Shared ReadOnly Instance As New CellSelectorCache
        ' The selector delegates UpdateRowTotals builds on first use and keeps.
        Public Shared CellTransform30, CellTransform31, CellTransform32, CellTransform33, CellTransform34,
            CellTransform35, CellTransform36, CellTransform37, CellTransform38, CellTransform39 As Func(Of Cell, Cell)

        ' Tests.
        ''' <summary>A value cell of an element row (not the caption column).</summary>
        Public Function GetCellIndex(ByVal c As Cell) As Boolean
            Return c.Column > 0 AndAlso RowElement(c) IsNot Nothing
        End Function

        Public Function GetCellIndexAlt(ByVal c As Cell) As Boolean
            Return RowElement(c) IsNot Nothing
        End Function

        ''' <summary>A value cell of a heading (abstract) row, which takes no value.</summary>
        Public Function GetCellIndexSecond(ByVal c As Cell) As Boolean
            Dim el As ElementNode = RowElement(c)
            Return c.Column > 0 AndAlso el IsNot Nothing AndAlso el.IsAbstract
        End Function

        ''' <summary>A value cell whose row is a total of child rows: its value passes through from them.</summary>
        Public Function PassThroughCell2(ByVal c As Cell) As Boolean
            Dim el As ElementNode = RowElement(c)
            Return c.Column > 0 AndAlso el IsNot Nothing AndAlso Not el.IsAbstract AndAlso el.ChildNodes IsNot Nothing AndAlso el.ChildNodes.Count > 0
        End Function

        ''' <summary>The row and column elements have the same path.</summary>
        Public Function HasMatchingPaths1(ByVal c As Cell) As Boolean
            Dim r As ElementNode = RowElement(c), k As ElementNode = ColumnElement(c)
            Return r IsNot Nothing AndAlso k IsNot Nothing AndAlso r.FullPath = k.FullPath
        End Function

        ''' <summary>The column element's path lies under the row element's path.</summary>
        Public Function HasMatchingPaths2(ByVal c As Cell) As Boolean
            Dim r As ElementNode = RowElement(c), k As ElementNode = ColumnElement(c)
            Return r IsNot Nothing AndAlso k IsNot Nothing AndAlso r.FullPath <> "" AndAlso k.FullPath.StartsWith(r.FullPath)
        End Function

        Public Function MatchesNodePathsAndAncestor(ByVal c As Cell) As Boolean
            Dim r As ElementNode = RowElement(c)
            Return r IsNot Nothing AndAlso r.FullPath <> "" AndAlso r.ParentNode IsNot Nothing
        End Function

        Public Function MatchesNodePathsWithCode(ByVal c As Cell) As Boolean
            Dim r As ElementNode = RowElement(c)
            Return r IsNot Nothing AndAlso r.FullPath <> "" AndAlso Trim(r.Flag_C1) <> ""
        End Function

        ''' <summary>The row element's path ends with the element's own name.</summary>
        Public Function MatchesNodePathsWithSuffix(ByVal c As Cell) As Boolean
            Dim r As ElementNode = RowElement(c)
            Return r IsNot Nothing AndAlso r.ElementName <> "" AndAlso r.FullPath.TrimEnd("/"c).EndsWith(r.ElementName)
        End Function

        ''' <summary>The row element's path has at most two levels.</summary>
        Public Function MatchesShortNodePaths(ByVal c As Cell) As Boolean
            Dim r As ElementNode = RowElement(c)
            Return r IsNot Nothing AndAlso r.FullPath <> "" AndAlso r.FullPath.Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries).Length <= 2
        End Function

        ''' <summary>The cell shows its row element's name.</summary>
        Public Function HasElementNameMatch(ByVal c As Cell) As Boolean
            Dim r As ElementNode = RowElement(c)
            Return r IsNot Nothing AndAlso CellText(c) <> "" AndAlso (CellText(c) = r.ElementName OrElse CellText(c) = r.DisplayName)
        End Function

        ''' <summary>A filled cell of a numeric element whose value is not a number.</summary>
        Public Function HasElementNameAndValueMatch(ByVal c As Cell) As Boolean
            Return CellText(c) <> "" AndAlso IsNumericElement(RowElement(c)) AndAlso Not IsNumeric(CellText(c))
        End Function

        Public Function HasNonEmptyValueY(ByVal c As Cell) As Boolean
            Return CellText(c) <> ""
        End Function

        Public Function HasNonEmptyValueC2(ByVal c As Cell) As Boolean
            Return CellText(c) <> ""
        End Function

        Public Function HasNonEmptyValueF2(ByVal c As Cell) As Boolean
            Return CellText(c) <> ""
        End Function

        Public Function HasNonEmptyValueOrFlag(ByVal c As Cell) As Boolean
            Dim r As ElementNode = RowElement(c)
            Return CellText(c) <> "" OrElse (r IsNot Nothing AndAlso r.Flag_N1 <> 0)
        End Function

        Public Function HasNonEmptyValueOrFlagAlt(ByVal c As Cell) As Boolean
            Dim r As ElementNode = RowElement(c)
            Return CellText(c) <> "" OrElse (r IsNot Nothing AndAlso r.Flag_N2 <> 0)
        End Function

        ''' <summary>The row element is the one whose id the settings name (DecimalPlaces holds an id here).</summary>
        Public Function MatchesNodeIdFirst(ByVal c As Cell) As Boolean
            Dim r As ElementNode = RowElement(c)
            Return r IsNot Nothing AndAlso r.Id = AppSettings.DecimalPlaces
        End Function

        Public Function MatchesNodeIdSecond(ByVal c As Cell) As Boolean
            Dim k As ElementNode = ColumnElement(c)
            Return k IsNot Nothing AndAlso k.Id = AppSettings.DecimalPlaces
        End Function

        Public Function IsKnownKey(ByVal key As String) As Boolean
            Return Not String.IsNullOrWhiteSpace(key)
        End Function

        ' Selectors: each hands on what it is given.
        Public Function IdentityText1(ByVal key As String) As String
            Return key
        End Function

        Public Function PassThroughCell(ByVal c As Cell) As Cell
            Return c
        End Function

        Public Function IdentityCell13(ByVal c As Cell) As Cell
            Return c
        End Function
        Public Function IdentityCell14(ByVal c As Cell) As Cell
            Return c
        End Function
        Public Function IdentityCell15(ByVal c As Cell) As Cell
            Return c
        End Function
        Public Function IdentityCell16(ByVal c As Cell) As Cell
            Return c
        End Function
        Public Function IdentityCell17(ByVal c As Cell) As Cell
            Return c
        End Function
        Public Function IdentityCell18(ByVal c As Cell) As Cell
            Return c
        End Function
        Public Function IdentityCell19(ByVal c As Cell) As Cell
            Return c
        End Function
        Public Function IdentityCell20(ByVal c As Cell) As Cell
            Return c
        End Function
        Public Function IdentityCell21(ByVal c As Cell) As Cell
            Return c
        End Function
        Public Function IdentityCell22(ByVal c As Cell) As Cell
            Return c
        End Function
        Public Function IdentityCell23(ByVal c As Cell) As Cell
            Return c
        End Function
        Public Function IdentityCell47(ByVal c As Cell) As Cell
            Return c
        End Function
        Public Function IdentityCell48(ByVal c As Cell) As Cell
            Return c
        End Function
        Public Function IdentityCell56(ByVal c As Cell) As Cell
            Return c
        End Function
    End Class
End Class
