Imports unvell.ReoGrid
Imports unvell.ReoGrid.Events

''' <summary>
''' The scopes that carry a method's locals into the cell tests it hands to Where. Each new scope copies
''' the one it is built from (as a loop builds one per pass); a row scope's Matches takes the cells whose
''' column (or row) element the data row names.
''' </summary>
Partial Public Class ReoGridForm

    ''' <summary>
    ''' Small holder classes whose fields the caller sets and whose predicate methods test a ReoGrid
    ''' Cell. The optional-argument constructors copy field references, so a copy shares the same
    ''' Cell, DataRow, array, event args and string list as its source. Predicates read their fields
    ''' when called, so the fields must be assigned first; a Nothing ArrayOwner, RangeArgs, CellArgs
    ''' or StringsScope makes the test throw NullReferenceException. Some scopes link to the one
    ''' they were built inside (GroupItemContext to GroupContext, GroupRowContext to
    ''' GroupItemContext), but each of the eight row scopes' Matches reads only its own Row through
    ''' CellOfRow. RangeArgsScope and CellArgsScope each expose twelve filters that all return one
    ''' private test, while CellScope, CellStringsScope and RowContext2 compare elements or strings.
    ''' </summary>
    Private NotInheritable Class CellContext
        Public Owner As ReoGridForm
        ''' <summary>
        ''' GroupContext's tests reach this Cell through ArrayOwner and compare columns against it.
        ''' </summary>
        Public Cell As Cell
        Public Text As String
        Public Sub New(Optional ByVal other As CellContext = Nothing)
            ' In a single-line If, every statement joined by colons belongs to the condition. All
            ' three fields are therefore copied only when other is given.
            If other IsNot Nothing Then Owner = other.Owner : Cell = other.Cell : Text = other.Text
        End Sub
    End Class

    Private NotInheritable Class GroupContext
        Public ArrayOwner As CellContext
        Public Rows As DataRow()
        Public Sub New(Optional ByVal other As GroupContext = Nothing)
            If other IsNot Nothing Then ArrayOwner = other.ArrayOwner : Rows = other.Rows
        End Sub
        ''' <summary>A cell in the edited cell's column.</summary>
        Public Function MatchesFormatCell(ByVal c As Cell) As Boolean
            ' The test checks the column only, so the edited cell itself and every other row of
            ' that column match. For a cell in column 3, every cell in column 3 passes.
            Return c.Column = ArrayOwner.Cell.Column
        End Function
        ''' <summary>A filled cell in the edited cell's column.</summary>
        Public Function MatchesListCell(ByVal c As Cell) As Boolean
            ' AndAlso short-circuits, so CellText is only called for cells already in the right
            ' column.
            Return c.Column = ArrayOwner.Cell.Column AndAlso CellText(c) <> ""
        End Function
    End Class

    Private NotInheritable Class RowContext
        Public OwnerScope As CellContext
        Public Row As DataRow
        Public Sub New(Optional ByVal other As RowContext = Nothing)
            If other IsNot Nothing Then OwnerScope = other.OwnerScope : Row = other.Row
        End Sub
        ''' <summary>
        ''' CellOfRow decides the match from Row alone; OwnerScope is not consulted.
        ''' </summary>
        Public Function Matches(ByVal c As Cell) As Boolean
            Return CellOfRow(c, Row)
        End Function
    End Class

    Private NotInheritable Class RowChainScope
        Public DetailScope As RowContext
        Public Row As DataRow
        Public Sub New(Optional ByVal other As RowChainScope = Nothing)
            If other IsNot Nothing Then DetailScope = other.DetailScope : Row = other.Row
        End Sub
        Public Function Matches(ByVal c As Cell) As Boolean
            Return CellOfRow(c, Row)
        End Function
    End Class

    Private NotInheritable Class DetailContext
        Public LinkScope As CellContext
        Public Row As DataRow
        Public Sub New(Optional ByVal other As DetailContext = Nothing)
            If other IsNot Nothing Then LinkScope = other.LinkScope : Row = other.Row
        End Sub
        Public Function Matches(ByVal c As Cell) As Boolean
            Return CellOfRow(c, Row)
        End Function
    End Class

    Private NotInheritable Class DetailRowContext
        Public BackScope As DetailContext
        Public Row As DataRow
        Public Sub New(Optional ByVal other As DetailRowContext = Nothing)
            If other IsNot Nothing Then BackScope = other.BackScope : Row = other.Row
        End Sub
        Public Function Matches(ByVal c As Cell) As Boolean
            Return CellOfRow(c, Row)
        End Function
    End Class

    Private NotInheritable Class GroupItemContext
        Public HoldScope As GroupContext
        Public Row As DataRow
        Public Sub New(Optional ByVal other As GroupItemContext = Nothing)
            If other IsNot Nothing Then HoldScope = other.HoldScope : Row = other.Row
        End Sub
        Public Function Matches(ByVal c As Cell) As Boolean
            Return CellOfRow(c, Row)
        End Function
    End Class

    Private NotInheritable Class GroupRowContext
        Public RefScope As GroupItemContext
        Public Row As DataRow
        Public Sub New(Optional ByVal other As GroupRowContext = Nothing)
            If other IsNot Nothing Then RefScope = other.RefScope : Row = other.Row
        End Sub
        Public Function Matches(ByVal c As Cell) As Boolean
            Return CellOfRow(c, Row)
        End Function
    End Class

    Private NotInheritable Class RowItemScope
        Public ItemOwner As GroupContext
        Public Row As DataRow
        Public Sub New(Optional ByVal other As RowItemScope = Nothing)
            If other IsNot Nothing Then ItemOwner = other.ItemOwner : Row = other.Row
        End Sub
        Public Function Matches(ByVal c As Cell) As Boolean
            Return CellOfRow(c, Row)
        End Function
    End Class

    Private NotInheritable Class RowSetScope
        Public SetOwner As GroupContext
        Public Row As DataRow
        Public Sub New(Optional ByVal other As RowSetScope = Nothing)
            If other IsNot Nothing Then SetOwner = other.SetOwner : Row = other.Row
        End Sub
        Public Function Matches(ByVal c As Cell) As Boolean
            Return CellOfRow(c, Row)
        End Function
    End Class

    ''' <summary>The changed range; its filters take the other cells of the changed rows.</summary>
    Private NotInheritable Class RangeArgsScope
        Public RangeArgs As RangeEventArgs
        Public Sub New(Optional ByVal other As RangeArgsScope = Nothing)
            If other IsNot Nothing Then RangeArgs = other.RangeArgs
        End Sub
        Private Function OtherCellOfRows(ByVal c As Cell) As Boolean
            ' The start row and column are read from the event's range each time the filter runs,
            ' so they follow whatever RangeArgs holds at that moment.
            Dim r As RangePosition = RangeArgs.Range
            ' A zero row or column count is treated as one, so the start row and column still
            ' count as inside the range. For Row=3, Rows=2, Col=1, Cols=2, cells in rows 3 and 4
            ' match only in column 0 or in columns 3 and up.
            Return c.Row >= r.Row AndAlso c.Row < r.Row + Math.Max(r.Rows, 1) AndAlso (c.Column < r.Col OrElse c.Column >= r.Col + Math.Max(r.Cols, 1))
        End Function
        ''' <summary>
        ''' All twelve filters return OtherCellOfRows, so a change there changes every one of them.
        ''' </summary>
        Public Function RangeFilter1(ByVal c As Cell) As Boolean
            Return OtherCellOfRows(c)
        End Function
        Public Function RangeFilter2(ByVal c As Cell) As Boolean
            Return OtherCellOfRows(c)
        End Function
        Public Function RangeFilter3(ByVal c As Cell) As Boolean
            Return OtherCellOfRows(c)
        End Function
        Public Function RangeFilter4(ByVal c As Cell) As Boolean
            Return OtherCellOfRows(c)
        End Function
        Public Function RangeFilter5(ByVal c As Cell) As Boolean
            Return OtherCellOfRows(c)
        End Function
        Public Function RangeFilter6(ByVal c As Cell) As Boolean
            Return OtherCellOfRows(c)
        End Function
        Public Function RangeFilter7(ByVal c As Cell) As Boolean
            Return OtherCellOfRows(c)
        End Function
        Public Function RangeFilter8(ByVal c As Cell) As Boolean
            Return OtherCellOfRows(c)
        End Function
        Public Function RangeFilter9(ByVal c As Cell) As Boolean
            Return OtherCellOfRows(c)
        End Function
        Public Function RangeFilter10(ByVal c As Cell) As Boolean
            Return OtherCellOfRows(c)
        End Function
        Public Function RangeFilter11(ByVal c As Cell) As Boolean
            Return OtherCellOfRows(c)
        End Function
        Public Function RangeFilter12(ByVal c As Cell) As Boolean
            Return OtherCellOfRows(c)
        End Function
    End Class

    ''' <summary>The changed cell; its tests take the other cells of its row.</summary>
    Private NotInheritable Class CellArgsScope
        ''' <summary>
        ''' This class has no copy constructor, so CellArgs must be assigned directly before any
        ''' test is passed on.
        ''' </summary>
        Public CellArgs As CellEventArgs
        Private Function OtherCellOfRow(ByVal c As Cell) As Boolean
            ' For a changed cell at row 5, column 2, every cell of row 5 except column 2 matches.
            Return c.Row = CellArgs.Cell.Row AndAlso c.Column <> CellArgs.Cell.Column
        End Function
        Public Function IsTargetCell1(ByVal c As Cell) As Boolean
            Return OtherCellOfRow(c)
        End Function
        Public Function IsTargetCell2(ByVal c As Cell) As Boolean
            Return OtherCellOfRow(c)
        End Function
        Public Function IsTargetCell3(ByVal c As Cell) As Boolean
            Return OtherCellOfRow(c)
        End Function
        Public Function IsTargetCell4(ByVal c As Cell) As Boolean
            Return OtherCellOfRow(c)
        End Function
        Public Function IsTargetCell5(ByVal c As Cell) As Boolean
            Return OtherCellOfRow(c)
        End Function
        Public Function IsTargetCell6(ByVal c As Cell) As Boolean
            Return OtherCellOfRow(c)
        End Function
        Public Function IsTargetCell7(ByVal c As Cell) As Boolean
            Return OtherCellOfRow(c)
        End Function
        Public Function IsTargetCell8(ByVal c As Cell) As Boolean
            Return OtherCellOfRow(c)
        End Function
        Public Function IsTargetCell9(ByVal c As Cell) As Boolean
            Return OtherCellOfRow(c)
        End Function
        Public Function IsTargetCell10(ByVal c As Cell) As Boolean
            Return OtherCellOfRow(c)
        End Function
        Public Function IsTargetCell11(ByVal c As Cell) As Boolean
            Return OtherCellOfRow(c)
        End Function
        Public Function IsTargetCell12(ByVal c As Cell) As Boolean
            Return OtherCellOfRow(c)
        End Function
    End Class

    Private NotInheritable Class CellScope
        Public Cell As Cell
        ''' <summary>The cell of the parent element's row in this cell's column.</summary>
        Public Function MatchesParent(ByVal c As Cell) As Boolean
            ' RowElement may give Nothing, and a top-level element has no ParentNode. Both cases
            ' are guarded, and the test then returns False.
            Dim el As ElementNode = RowElement(Cell)
            ' Is compares references, so only the very parent node object matches, not a different
            ' node that looks the same.
            Return el IsNot Nothing AndAlso el.ParentNode IsNot Nothing AndAlso c.Column = Cell.Column AndAlso RowElement(c) Is el.ParentNode
        End Function
    End Class

    Private NotInheritable Class ReportContext
        ''' <summary>
        ''' A copy shares this same list, so items added through one scope are seen by every copy.
        ''' </summary>
        Public Strings As List(Of String)
        Public Sub New(Optional ByVal other As ReportContext = Nothing)
            If other IsNot Nothing Then Strings = other.Strings
        End Sub
    End Class

    ''' <summary>The report's strings name the rows (by caption) and cells (by address) the load marks.</summary>
    Private NotInheritable Class CellStringsScope
        Public StringsScope As ReportContext
        Public Cell As Cell
        Public Sub New(Optional ByVal other As CellStringsScope = Nothing)
            If other IsNot Nothing Then StringsScope = other.StringsScope : Cell = other.Cell
        End Sub
        ''' <summary>A cell of the start cell's column whose row caption is one of the report's strings.</summary>
        Public Function MatchesHighlighted(ByVal c As Cell) As Boolean
            ' The caption comes from column 0 of the tested cell's row. Convert.ToString turns a
            ' Nothing value into "", and List.Contains compares strings exactly, including case.
            Return c.Column = Cell.Column AndAlso StringsScope.Strings.Contains(Convert.ToString(c.Worksheet.Cells(c.Row, 0).Data))
        End Function
        ''' <summary>A cell whose address is one of the report's strings.</summary>
        Public Function MatchesEdited(ByVal c As Cell) As Boolean
            ' Addresses must match the list entries character for character, since Contains is
            ' case-sensitive.
            Return StringsScope.Strings.Contains(c.Address)
        End Function
    End Class

    Private NotInheritable Class RowContext2
        Public Row As DataRow
        Public Sub New(Optional ByVal other As RowContext2 = Nothing)
            If other IsNot Nothing Then Row = other.Row
        End Sub
        ''' <summary>A cell whose row element the mapping row names.</summary>
        Public Function MatchesKeyedCell(ByVal c As Cell) As Boolean
            ' Column 0 holds the row captions, so the test skips it and only data cells can match.
            Return c.Column > 0 AndAlso RowNames(Row, RowElement(c))
        End Function
        ''' <summary>A cell whose column element the mapping row names.</summary>
        Public Function MatchesRowCell(ByVal c As Cell) As Boolean
            ' Row 0 is skipped in the same way, so a header cell never matches its own column
            ' element.
            Return c.Row > 0 AndAlso RowNames(Row, ColumnElement(c))
        End Function
    End Class
End Class
