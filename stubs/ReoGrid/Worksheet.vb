' Stand-in for the unvell ReoGrid worksheet, cell, range and control (not served here): a worksheet keeps each
' cell's data, formula (as text), style, tag, body and read-only flag; the control shows the current worksheet in
' a plain grid and loads/saves Excel 2007 (.xlsx) files with the cell values. Written from the 004 callers.
Imports System.Globalization
Imports System.IO.Compression
Imports System.Xml.Linq
Imports unvell.ReoGrid.Events

Namespace unvell.ReoGrid

    Public Class Cell
        Public ReadOnly Property Worksheet As Worksheet
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
        Public Property Tag As Object
        ''' <summary>True when the cell lies in its sheet's selection.</summary>
        Public ReadOnly Property Selected As Boolean
            Get
                Dim r As RangePosition = Worksheet.SelectionRange
                Return Row >= r.Row AndAlso Row < r.Row + r.Rows AndAlso Column >= r.Col AndAlso Column < r.Col + r.Cols
            End Get
        End Property
        Public Property Formula As String
        Public Property IsReadOnly As Boolean
        ' A marker number the program keeps with the cell (0 until set).
        Public Property SetMisc As Integer
        Public Property Style As WorksheetRangeStyle = New WorksheetRangeStyle()
        Friend Property BorderStyle As RangeBorderStyle
        Private _data As Object
        Private _body As CellTypes.CellBody

        Friend Sub New(ByVal sheet As Worksheet, ByVal row As Integer, ByVal col As Integer)
            Worksheet = sheet
            Me.Row = row
            Column = col
        End Sub

        Public Property Data As Object
            Get
                Return _data
            End Get
            Set(ByVal value As Object)
                ' Text starting with "=" is kept only as formula text, and the cell's data is
                ' cleared. Nothing evaluates it, so Data stays Nothing and DisplayText shows "="
                ' plus the formula. ReoGrid instead computes the formula and keeps its result as
                ' the cell's data.
                If TypeOf value Is String AndAlso CStr(value).StartsWith("=") Then
                    Formula = CStr(value).Substring(1)
                    _data = Nothing
                Else
                    _data = value
                End If
                Worksheet.RaiseCellDataChanged(Me)
            End Set
        End Property

        Public Property Body As CellTypes.CellBody
            Get
                Return _body
            End Get
            Set(ByVal value As CellTypes.CellBody)
                _body = value
                If value IsNot Nothing Then value.Cell = Me
            End Set
        End Property

        Public ReadOnly Property Position As CellPosition
            Get
                Return New CellPosition(Row, Column)
            End Get
        End Property

        Friend Sub CopyFrom(ByVal c As Cell)
            _data = c._data
            Formula = c.Formula
            Tag = c.Tag
            IsReadOnly = c.IsReadOnly
            SetMisc = c.SetMisc
            Style = c.Style
            BorderStyle = c.BorderStyle
            Body = c.Body
        End Sub

        Public ReadOnly Property PositionAsRange As RangePosition
            Get
                Return New RangePosition(Row, Column, 1, 1)
            End Get
        End Property

        Public ReadOnly Property Address As String
            Get
                Return Position.ToAddress()
            End Get
        End Property

        Public ReadOnly Property IsMergedCell As Boolean
            Get
                Return Worksheet.IsMergedCell(Position)
            End Get
        End Property

        Public ReadOnly Property Border As RangeBorders
            Get
                Return New RangeBorders(Function() {Me})
            End Get
        End Property

        Public ReadOnly Property RowHeader As Worksheet.RowHeader
            Get
                Return Worksheet.RowHeaderAt(Row)
            End Get
        End Property

        Public ReadOnly Property ColumnHeader As Worksheet.ColumnHeader
            Get
                Return Worksheet.ColumnHeaderAt(Column)
            End Get
        End Property

        Public ReadOnly Property DisplayText As String
            Get
                If _data Is Nothing Then Return If(String.IsNullOrEmpty(Formula), "", "=" & Formula)
                Return Convert.ToString(_data, CultureInfo.CurrentCulture)
            End Get
        End Property
    End Class

    Public Class ReferenceRange
        Public ReadOnly Property Worksheet As Worksheet
        Public ReadOnly Property Position As RangePosition

        Friend Sub New(ByVal sheet As Worksheet, ByVal pos As RangePosition)
            Worksheet = sheet
            Position = pos
        End Sub

        Public ReadOnly Property Row As Integer
            Get
                Return Position.Row
            End Get
        End Property
        Public ReadOnly Property Col As Integer
            Get
                Return Position.Col
            End Get
        End Property
        Public ReadOnly Property Rows As Integer
            Get
                Return Position.Rows
            End Get
        End Property
        Public ReadOnly Property Cols As Integer
            Get
                Return Position.Cols
            End Get
        End Property
        Public ReadOnly Property EndRow As Integer
            Get
                Return Position.EndRow
            End Get
        End Property
        Public ReadOnly Property EndCol As Integer
            Get
                Return Position.EndCol
            End Get
        End Property
        Public ReadOnly Property StartPos As CellPosition
            Get
                Return Position.StartPos
            End Get
        End Property
        Public ReadOnly Property EndPos As CellPosition
            Get
                Return Position.EndPos
            End Get
        End Property

        ''' <summary>The cells of the range, row by row.</summary>
        Public ReadOnly Property Cells As IEnumerable(Of Cell)
            Get
                Dim list As New List(Of Cell)
                For r As Integer = Row To EndRow
                    For c As Integer = Col To EndCol
                        list.Add(Worksheet.Cells(r, c))
                    Next
                Next
                Return list
            End Get
        End Property

        Public Property Data As Object
            Get
                Return Worksheet.Cells(Row, Col).Data
            End Get
            Set(ByVal value As Object)
                For Each c As Cell In Cells
                    c.Data = value
                Next
            End Set
        End Property

        Public Property Style As WorksheetRangeStyle
            Get
                Return Worksheet.Cells(Row, Col).Style
            End Get
            Set(ByVal value As WorksheetRangeStyle)
                For Each c As Cell In Cells
                    c.Style = value.Copy()
                Next
            End Set
        End Property

        Public ReadOnly Property Border As RangeBorders
            Get
                Return New RangeBorders(Function() Cells)
            End Get
        End Property

        Public Property IsReadonly As Boolean
            Get
                Return Cells.All(Function(c) c.IsReadOnly)
            End Get
            Set(ByVal value As Boolean)
                For Each c As Cell In Cells
                    c.IsReadOnly = value
                Next
            End Set
        End Property

        Public Function ToAddress() As String
            Return Position.ToAddress()
        End Function

        Public Sub Merge()
            Worksheet.MergeRange(Position)
        End Sub
    End Class

    Public Class Worksheet
        Private ReadOnly _cellMap As New Dictionary(Of Long, Cell)
        Private ReadOnly _merged As New List(Of RangePosition)
        Friend ReadOnly HiddenRows As New HashSet(Of Integer)
        Friend Owner As ReoGridControl
        Private _selection As New RangePosition(0, 0, 1, 1)

        Public Property Name As String
        Public Property RowCount As Integer = 200
        Public Property ColumnCount As Integer = 100
        Public ReadOnly Property Cells As CellCollection
        Public ReadOnly Property Ranges As ReoGridRangeCollection
        Public ReadOnly Property ColumnHeaders As New List(Of ColumnHeader)
        Public ReadOnly Property RowHeaders As New List(Of RowHeader)
        Public Property SelectionStyle As WorksheetSelectionStyle = WorksheetSelectionStyle.Default

        Public Event CellDataChanged As EventHandler(Of CellEventArgs)
        Public Event RangeDataChanged As EventHandler(Of RangeEventArgs)
        Public Event AfterPaste As EventHandler(Of RangeEventArgs)
        Public Event SelectionRangeChanging As EventHandler(Of RangeEventArgs)
        Public Event SelectionRangeChanged As EventHandler(Of RangeEventArgs)
        Public Event CellMouseMove As EventHandler(Of CellMouseEventArgs)
        Public Event CellMouseDown As EventHandler(Of CellMouseEventArgs)
        Public Event BeforeCellKeyDown As EventHandler(Of BeforeCellKeyDownEventArgs)
        Public Event BeforeCellEdit As EventHandler(Of CellBeforeEditEventArgs)
        Public Event AfterCellEdit As EventHandler(Of CellAfterEditEventArgs)

        Public Sub New(Optional ByVal name As String = "Sheet1")
            Me.Name = name
            Cells = New CellCollection(Me)
            Ranges = New ReoGridRangeCollection(Me)
            For c As Integer = 0 To ColumnCount - 1
                ColumnHeaders.Add(New ColumnHeader With {.Text = CellPosition.ColumnName(c)})
            Next
        End Sub

        Public Class CellCollection
            Implements IEnumerable(Of Cell)
            Private ReadOnly _sheet As Worksheet
            Friend Sub New(ByVal sheet As Worksheet)
                _sheet = sheet
            End Sub
            Default Public ReadOnly Property Item(ByVal row As Integer, ByVal col As Integer) As Cell
                Get
                    Return _sheet.CellAt(row, col)
                End Get
            End Property
            Default Public ReadOnly Property Item(ByVal pos As CellPosition) As Cell
                Get
                    Return _sheet.CellAt(pos.Row, pos.Col)
                End Get
            End Property
            Default Public ReadOnly Property Item(ByVal address As String) As Cell
                Get
                    Return Item(New CellPosition(address))
                End Get
            End Property
            Public Function GetEnumerator() As IEnumerator(Of Cell) Implements IEnumerable(Of Cell).GetEnumerator
                Return _sheet._cellMap.Values.ToList().GetEnumerator()
            End Function
            Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
                Return GetEnumerator()
            End Function
        End Class

        Public Class ReoGridRangeCollection
            Private ReadOnly _sheet As Worksheet
            Friend Sub New(ByVal sheet As Worksheet)
                _sheet = sheet
            End Sub
            Default Public ReadOnly Property Item(ByVal address As String) As ReferenceRange
                Get
                    Return New ReferenceRange(_sheet, New RangePosition(address))
                End Get
            End Property
            Default Public ReadOnly Property Item(ByVal pos As RangePosition) As ReferenceRange
                Get
                    Return New ReferenceRange(_sheet, pos)
                End Get
            End Property
            Default Public ReadOnly Property Item(ByVal startPos As CellPosition, ByVal endPos As CellPosition) As ReferenceRange
                Get
                    Return New ReferenceRange(_sheet, New RangePosition(startPos, endPos))
                End Get
            End Property
            Default Public ReadOnly Property Item(ByVal row As Integer, ByVal col As Integer, ByVal rows As Integer, ByVal cols As Integer) As ReferenceRange
                Get
                    Return New ReferenceRange(_sheet, New RangePosition(row, col, rows, cols))
                End Get
            End Property
        End Class

        Public Class ColumnHeader
            Public Property Text As String
            Public Property Width As Integer = 70
            Public Property IsVisible As Boolean = True
            Public Property IsAutoWidth As Boolean = True
        End Class

        Public Class RowHeader
            Public Property Text As String
            Public Property Height As Integer = 20
            Public Property IsAutoHeight As Boolean = True
        End Class

        Friend Function RowHeaderAt(ByVal row As Integer) As RowHeader
            While RowHeaders.Count <= row
                RowHeaders.Add(New RowHeader With {.Text = (RowHeaders.Count + 1).ToString(CultureInfo.InvariantCulture)})
            End While
            Return RowHeaders(row)
        End Function

        Friend Function ColumnHeaderAt(ByVal col As Integer) As ColumnHeader
            While ColumnHeaders.Count <= col
                ColumnHeaders.Add(New ColumnHeader With {.Text = CellPosition.ColumnName(ColumnHeaders.Count)})
            End While
            Return ColumnHeaders(col)
        End Function

        Friend Function CellAt(ByVal row As Integer, ByVal col As Integer) As Cell
            Dim key As Long = CLng(row) * 100000L + col
            Dim c As Cell = Nothing
            If Not _cellMap.TryGetValue(key, c) Then
                c = New Cell(Me, row, col)
                _cellMap(key) = c
                If row >= RowCount Then RowCount = row + 1
                If col >= ColumnCount Then ColumnCount = col + 1
            End If
            Return c
        End Function

        Friend Function ExistingCells() As IEnumerable(Of Cell)
            Return _cellMap.Values
        End Function

        Friend Sub RaiseCellDataChanged(ByVal c As Cell)
            RaiseEvent CellDataChanged(Me, New CellEventArgs(c))
            RequestInvalidate()
        End Sub

        Friend Sub RaiseMouseDown(ByVal e As CellMouseEventArgs)
            RaiseEvent CellMouseDown(Me, e)
        End Sub

        ''' <summary>True while a cell of this sheet is being edited in the control.</summary>
        Public ReadOnly Property IsEditing As Boolean
            Get
                Return Owner IsNot Nothing AndAlso Owner.ViewIsEditing(Me)
            End Get
        End Property

        ''' <summary>Ends the edit in progress: Normal keeps the typed value, Cancel drops it. True when an edit was ended.</summary>
        Public Function EndEdit(ByVal reason As EndEditReason) As Boolean
            Return Owner IsNot Nothing AndAlso Owner.ViewEndEdit(Me, reason)
        End Function

        Friend Function RaiseBeforeEdit(ByVal c As Cell) As Boolean
            If c.IsReadOnly Then Return False
            Dim e As New CellBeforeEditEventArgs(c)
            RaiseEvent BeforeCellEdit(Me, e)
            Return Not e.IsCancelled
        End Function

        Friend Sub RaiseAfterEdit(ByVal c As Cell, ByVal value As Object)
            Dim e As New CellAfterEditEventArgs(c, value)
            RaiseEvent AfterCellEdit(Me, e)
            If e.EndReason = EndEditReason.NormalFinish Then c.Data = e.NewData
        End Sub

        Friend Function RaiseBeforeKeyDown(ByVal key As Keys) As Boolean
            Dim e As New BeforeCellKeyDownEventArgs(FocusPos, key)
            RaiseEvent BeforeCellKeyDown(Me, e)
            Return Not e.IsCancelled
        End Function

        Public Property SelectionRange As RangePosition
            Get
                Return _selection
            End Get
            Set(ByVal value As RangePosition)
                RaiseEvent SelectionRangeChanging(Me, New RangeEventArgs(value))
                _selection = value
                RaiseEvent SelectionRangeChanged(Me, New RangeEventArgs(value))
                If Owner IsNot Nothing Then Owner.ShowSelection()
            End Set
        End Property

        Public Property FocusPos As CellPosition
            Get
                Return _selection.StartPos
            End Get
            Set(ByVal value As CellPosition)
                SelectionRange = New RangePosition(value.Row, value.Col, 1, 1)
            End Set
        End Property

        Public Function GetCellData(ByVal row As Integer, ByVal col As Integer) As Object
            Return CellAt(row, col).Data
        End Function

        Public Sub SetCellData(ByVal row As Integer, ByVal col As Integer, ByVal data As Object)
            CellAt(row, col).Data = data
        End Sub

        Public Sub SetRangeData(ByVal range As RangePosition, ByVal data As Object)
            Ranges(range).Data = data
            RaiseEvent RangeDataChanged(Me, New RangeEventArgs(range))
        End Sub

        Public Sub ClearRangeContent(ByVal range As RangePosition, ByVal flags As CellElementFlag)
            For Each c As Cell In Ranges(range).Cells
                If (flags And CellElementFlag.Data) <> 0 Then c.Data = Nothing
                If (flags And CellElementFlag.Formula) <> 0 Then c.Formula = Nothing
                If (flags And CellElementFlag.Style) <> 0 Then c.Style = New WorksheetRangeStyle()
                If (flags And CellElementFlag.Border) <> 0 Then c.BorderStyle = RangeBorderStyle.None
                If (flags And CellElementFlag.Body) <> 0 Then c.Body = Nothing
            Next
            RaiseEvent RangeDataChanged(Me, New RangeEventArgs(range))
        End Sub

        Public Sub MergeRange(ByVal range As RangePosition)
            ' This only records the range, so that IsMergedCell can find it. The grid still shows
            ' every cell separately, whereas ReoGrid joins the range into one displayed cell.
            _merged.Add(range)
        End Sub

        Public Function IsMergedCell(ByVal pos As CellPosition) As Boolean
            Return _merged.Any(Function(m) m.Contains(pos))
        End Function

        Public Function IsMergedCell(ByVal row As Integer, ByVal col As Integer) As Boolean
            Return IsMergedCell(New CellPosition(row, col))
        End Function

        Public Property FreezePos As CellPosition

        Public Sub FreezeToCell(ByVal row As Integer, ByVal col As Integer)
            ' This only stores the position in FreezePos. The grid does not freeze any rows or
            ' columns here, unlike ReoGrid, which keeps the panes above and left of the cell
            ' fixed.
            FreezePos = New CellPosition(row, col)
        End Sub

        Public Sub FreezeToCell(ByVal pos As CellPosition)
            FreezePos = pos
        End Sub

        ''' <summary>Removes count rows at row; the rows below move up.</summary>
        Public Sub DeleteRows(ByVal row As Integer, ByVal count As Integer)
            Dim moved As New List(Of Cell)
            For Each c As Cell In _cellMap.Values.ToList()
                If c.Row >= row Then _cellMap.Remove(CLng(c.Row) * 100000L + c.Column)
                If c.Row >= row + count Then moved.Add(c)
            Next
            For Each c As Cell In moved
                Dim n As Cell = CellAt(c.Row - count, c.Column)
                n.CopyFrom(c)
            Next
            RowCount = Math.Max(1, RowCount - count)
            RequestInvalidate()
        End Sub

        Public Sub AppendRows(ByVal count As Integer)
            RowCount += count
            RequestInvalidate()
        End Sub

        Public Sub HideRows(ByVal row As Integer, ByVal count As Integer)
            For r As Integer = row To row + count - 1
                HiddenRows.Add(r)
            Next
            RequestInvalidate()
        End Sub

        Public Sub ShowRows(ByVal row As Integer, ByVal count As Integer)
            For r As Integer = row To row + count - 1
                HiddenRows.Remove(r)
            Next
            RequestInvalidate()
        End Sub

        Public Sub ScrollToCell(ByVal pos As CellPosition)
            ' This moves the selection to the one cell, which raises the selection events and sets
            ' the grid's current cell. In ReoGrid, ScrollToCell only scrolls the view and leaves
            ' the selection as it was.
            FocusPos = pos
        End Sub

        Public Sub ScrollToCell(ByVal address As String)
            ScrollToCell(New CellPosition(address))
        End Sub

        Public Sub SetCellBody(ByVal address As String, ByVal body As CellTypes.CellBody)
            Cells(address).Body = body
            RequestInvalidate()
        End Sub

        Public Sub ScrollToCell(ByVal row As Integer, ByVal col As Integer)
            ScrollToCell(New CellPosition(row, col))
        End Sub

        Public Sub RequestInvalidate()
            If Owner IsNot Nothing Then Owner.ShowSheet()
        End Sub

        ' The fill form's designer builds a worksheet as the note it shows over its grid: these forward to a ToolTip.
        Private _tip As ToolTip

        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            Me.New()
            _tip = New ToolTip(container)
        End Sub

        Private ReadOnly Property Tip As ToolTip
            Get
                If _tip Is Nothing Then _tip = New ToolTip()
                Return _tip
            End Get
        End Property

        Public Property Active As Boolean
            Get
                Return Tip.Active
            End Get
            Set(ByVal value As Boolean)
                Tip.Active = value
            End Set
        End Property

        Public Property IsBalloon As Boolean
            Get
                Return Tip.IsBalloon
            End Get
            Set(ByVal value As Boolean)
                Tip.IsBalloon = value
            End Set
        End Property

        Public Property ToolTipIcon As ToolTipIcon
            Get
                Return Tip.ToolTipIcon
            End Get
            Set(ByVal value As ToolTipIcon)
                Tip.ToolTipIcon = value
            End Set
        End Property

        Public Property ToolTipTitle As String
            Get
                Return Tip.ToolTipTitle
            End Get
            Set(ByVal value As String)
                Tip.ToolTipTitle = value
            End Set
        End Property

        Public Sub SetToolTip(ByVal control As Control, ByVal caption As String)
            Tip.SetToolTip(control, caption)
        End Sub

        Public Sub Show(ByVal text As String, ByVal window As IWin32Window, ByVal point As System.Drawing.Point)
            Tip.Show(text, window, point)
        End Sub

        Friend Sub RaiseAfterPaste(ByVal range As RangePosition)
            RaiseEvent AfterPaste(Me, New RangeEventArgs(range))
        End Sub
    End Class

    Public Class WorksheetCollection
        Implements IEnumerable(Of Worksheet)
        Private ReadOnly _list As New List(Of Worksheet)
        Private ReadOnly _owner As ReoGridControl
        Friend Sub New(ByVal owner As ReoGridControl)
            _owner = owner
        End Sub
        Default Public ReadOnly Property Item(ByVal index As Integer) As Worksheet
            Get
                Return _list(index)
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal name As String) As Worksheet
            Get
                Return _list.FirstOrDefault(Function(w) w.Name = name)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property
        Public Sub Add(ByVal sheet As Worksheet)
            sheet.Owner = _owner
            _list.Add(sheet)
        End Sub
        Public Sub Remove(ByVal sheet As Worksheet)
            _list.Remove(sheet)
        End Sub
        Public Sub Clear()
            _list.Clear()
        End Sub
        Public Function GetEnumerator() As IEnumerator(Of Worksheet) Implements IEnumerable(Of Worksheet).GetEnumerator
            Return _list.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.GetEnumerator()
        End Function
    End Class

    Public Class ReoGridControl
        Inherits UserControl

        ''' <summary>
        ''' The sheet is shown through a virtual-mode DataGridView that asks for each cell's
        ''' DisplayText. Cell styles, borders, bodies, merges and frozen panes are stored but never
        ''' drawn, unlike ReoGrid, which renders them itself.
        ''' </summary>
        Private ReadOnly _view As New DataGridView With {.Dock = DockStyle.Fill, .VirtualMode = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False}
        Private _current As Worksheet
        Public ReadOnly Property Worksheets As WorksheetCollection
        ' Designer settings kept as given.
        Public Property ShowScrollEndSpacing As Boolean
        Public Property SheetTabWidth As Integer = 400
        Public Property SheetTabVisible As Boolean = True
        Public Property SheetTabNewButtonVisible As Boolean = True
        Public Property SheetTabContextMenuStrip As ContextMenuStrip
        Public Property RowHeaderContextMenuStrip As ContextMenuStrip
        Public Property ColumnHeaderContextMenuStrip As ContextMenuStrip
        Public Property LeadHeaderContextMenuStrip As ContextMenuStrip
        Public Property Script As String

        Friend Function ViewIsEditing(ByVal sheet As Worksheet) As Boolean
            Return sheet Is _current AndAlso _view.IsCurrentCellInEditMode
        End Function

        Friend Function ViewEndEdit(ByVal sheet As Worksheet, ByVal reason As EndEditReason) As Boolean
            If Not ViewIsEditing(sheet) Then Return False
            If reason = EndEditReason.Cancel Then Return _view.CancelEdit()
            Return _view.EndEdit()
        End Function

        Public Sub New()
            Worksheets = New WorksheetCollection(Me)
            Dim first As Worksheet = NewWorksheet("Sheet1")
            Worksheets.Add(first)
            _current = first
            Controls.Add(_view)
            AddHandler _view.CellValueNeeded, Sub(s, e) e.Value = _current.Cells(e.RowIndex, e.ColumnIndex).DisplayText
            AddHandler _view.CellBeginEdit, Sub(s, e) e.Cancel = Not _current.RaiseBeforeEdit(_current.Cells(e.RowIndex, e.ColumnIndex))
            AddHandler _view.CellValuePushed, Sub(s, e) _current.RaiseAfterEdit(_current.Cells(e.RowIndex, e.ColumnIndex), e.Value)
            AddHandler _view.CellMouseDown, AddressOf OnViewMouseDown
            AddHandler _view.KeyDown, Sub(s, e) e.Handled = Not _current.RaiseBeforeKeyDown(e.KeyCode)
            AddHandler _view.SelectionChanged, AddressOf OnViewSelection
            ShowSheet()
        End Sub

        Public Function NewWorksheet(Optional ByVal name As String = Nothing) As Worksheet
            Dim ws As New Worksheet(If(name, "Sheet" & (Worksheets.Count + 1)))
            ws.Owner = Me
            Return ws
        End Function

        Public Property CurrentWorksheet As Worksheet
            Get
                Return _current
            End Get
            Set(ByVal value As Worksheet)
                _current = value
                ShowSheet()
            End Set
        End Property

        Private _showing As Boolean

        Friend Sub ShowSheet()
            If _current Is Nothing OrElse _showing Then Return
            _showing = True
            Try
                If _view.ColumnCount <> _current.ColumnCount Then
                    _view.Columns.Clear()
                    For c As Integer = 0 To _current.ColumnCount - 1
                        Dim h As String = If(c < _current.ColumnHeaders.Count, _current.ColumnHeaders(c).Text, CellPosition.ColumnName(c))
                        _view.Columns.Add("c" & c, h)
                    Next
                End If
                _view.RowCount = _current.RowCount
                For r As Integer = 0 To _view.RowCount - 1
                    Dim visible As Boolean = Not _current.HiddenRows.Contains(r)
                    If _view.Rows(r).Visible <> visible Then _view.Rows(r).Visible = visible
                Next
                _view.Invalidate()
            Finally
                _showing = False
            End Try
        End Sub

        Friend Sub ShowSelection()
            Dim p As CellPosition = _current.FocusPos
            If p.Row < _view.RowCount AndAlso p.Col < _view.ColumnCount AndAlso _view.Rows(p.Row).Visible Then _view.CurrentCell = _view(p.Col, p.Row)
        End Sub

        Private Sub OnViewMouseDown(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim c As Cell = _current.Cells(e.RowIndex, e.ColumnIndex)
            ' Any button other than the right one, the middle button included, is reported as
            ' Left. ReoGrid reports the middle button as Middle.
            Dim btn As Interaction.MouseButtons = If(e.Button = System.Windows.Forms.MouseButtons.Right, Interaction.MouseButtons.Right, Interaction.MouseButtons.Left)
            Dim args As New CellMouseEventArgs(_current, c, New Graphics.Point(e.X, e.Y), New Graphics.Point(e.X, e.Y), btn, e.Clicks)
            If c.Body IsNot Nothing AndAlso c.Body.OnMouseDown(args) Then Return
            _current.RaiseMouseDown(args)
        End Sub

        Private Sub OnViewSelection(ByVal sender As Object, ByVal e As EventArgs)
            If _view.SelectedCells.Count = 0 Then Return
            Dim cells = _view.SelectedCells.Cast(Of DataGridViewCell)()
            Dim r0 As Integer = cells.Min(Function(c) c.RowIndex), c0 As Integer = cells.Min(Function(c) c.ColumnIndex)
            Dim pos As New RangePosition(r0, c0, cells.Max(Function(c) c.RowIndex) - r0 + 1, cells.Max(Function(c) c.ColumnIndex) - c0 + 1)
            If pos.ToAddress() <> _current.SelectionRange.ToAddress() Then _current.SelectionRange = pos
        End Sub

        ''' <summary>Loads an .xlsx workbook (cell values and formulas; one worksheet per sheet).</summary>
        Public Sub Load(ByVal path As String, Optional ByVal format As IO.FileFormat = IO.FileFormat._Auto)
            ' The format argument is ignored, and every file is opened as an .xlsx zip. Only cell
            ' values and formula text are read; styles, borders and merges are not, and formulas
            ' are not evaluated. ReoGrid chooses the reader from the format, or from the file
            ' under _Auto, and loads those parts as well.
            Worksheets.Clear()
            Using zip As ZipArchive = ZipFile.OpenRead(path)
                Dim strings As New List(Of String)
                Dim sst As ZipArchiveEntry = zip.GetEntry("xl/sharedStrings.xml")
                If sst IsNot Nothing Then
                    Using s As System.IO.Stream = sst.Open()
                        Dim x As XDocument = XDocument.Load(s)
                        For Each si As XElement In x.Root.Elements(Xlsx.Main + "si")
                            strings.Add(String.Concat(si.Descendants(Xlsx.Main + "t").Select(Function(t) t.Value)))
                        Next
                    End Using
                End If
                Dim book As XDocument
                Using s As System.IO.Stream = zip.GetEntry("xl/workbook.xml").Open()
                    book = XDocument.Load(s)
                End Using
                Dim n As Integer = 1
                For Each sh As XElement In book.Descendants(Xlsx.Main + "sheet")
                    Dim ws As Worksheet = NewWorksheet(CStr(sh.Attribute("name")))
                    Dim entry As ZipArchiveEntry = zip.GetEntry("xl/worksheets/sheet" & n & ".xml")
                    n += 1
                    If entry IsNot Nothing Then
                        Using s As System.IO.Stream = entry.Open()
                            Xlsx.ReadSheet(ws, XDocument.Load(s), strings)
                        End Using
                    End If
                    Worksheets.Add(ws)
                Next
            End Using
            If Worksheets.Count = 0 Then Worksheets.Add(NewWorksheet("Sheet1"))
            CurrentWorksheet = Worksheets(0)
        End Sub

        ''' <summary>Saves the worksheets as an .xlsx workbook (cell values and formulas).</summary>
        Public Sub Save(ByVal path As String, Optional ByVal format As IO.FileFormat = IO.FileFormat.Excel2007)
            ' The format argument is ignored, and the output is always an .xlsx package. It holds
            ' only the non-empty cell values and formula text, with no styles, borders, merges or
            ' row settings. ReoGrid writes the requested format and keeps those parts.
            If System.IO.File.Exists(path) Then System.IO.File.Delete(path)
            Using zip As ZipArchive = ZipFile.Open(path, ZipArchiveMode.Create)
                Xlsx.Write(zip, Worksheets.ToList())
            End Using
        End Sub
    End Class

    ' The parts of an .xlsx file that hold cell values and formulas.
    Friend Module Xlsx
        Public ReadOnly Main As XNamespace = "http://schemas.openxmlformats.org/spreadsheetml/2006/main"
        Private ReadOnly Rel As XNamespace = "http://schemas.openxmlformats.org/officeDocument/2006/relationships"

        Sub ReadSheet(ByVal ws As Worksheet, ByVal x As XDocument, ByVal strings As List(Of String))
            For Each c As XElement In x.Descendants(Main + "c")
                Dim pos As New CellPosition(CStr(c.Attribute("r")))
                Dim cell As Cell = ws.Cells(pos)
                Dim f As XElement = c.Element(Main + "f")
                If f IsNot Nothing Then cell.Formula = f.Value
                Dim t As String = CStr(c.Attribute("t"))
                Dim v As XElement = c.Element(Main + "v")
                If t = "inlineStr" Then
                    cell.Data = String.Concat(c.Descendants(Main + "t").Select(Function(e) e.Value))
                ElseIf v IsNot Nothing Then
                    If t = "s" Then
                        cell.Data = strings(Integer.Parse(v.Value, CultureInfo.InvariantCulture))
                    ElseIf t = "str" OrElse t = "b" Then
                        cell.Data = v.Value
                    Else
                        cell.Data = Double.Parse(v.Value, CultureInfo.InvariantCulture)
                    End If
                End If
            Next
        End Sub

        Private Sub Put(ByVal zip As ZipArchive, ByVal name As String, ByVal doc As XDocument)
            Using s As System.IO.Stream = zip.CreateEntry(name).Open()
                doc.Save(s)
            End Using
        End Sub

        Sub Write(ByVal zip As ZipArchive, ByVal sheets As List(Of Worksheet))
            Dim ct As XNamespace = "http://schemas.openxmlformats.org/package/2006/content-types"
            Dim pr As XNamespace = "http://schemas.openxmlformats.org/package/2006/relationships"
            Dim types As New XElement(ct + "Types",
                New XElement(ct + "Default", New XAttribute("Extension", "rels"), New XAttribute("ContentType", "application/vnd.openxmlformats-package.relationships+xml")),
                New XElement(ct + "Default", New XAttribute("Extension", "xml"), New XAttribute("ContentType", "application/xml")),
                New XElement(ct + "Override", New XAttribute("PartName", "/xl/workbook.xml"), New XAttribute("ContentType", "application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml")))
            Dim bookRels As New XElement(pr + "Relationships")
            Dim sheetList As New XElement(Main + "sheets")
            For i As Integer = 1 To sheets.Count
                types.Add(New XElement(ct + "Override", New XAttribute("PartName", "/xl/worksheets/sheet" & i & ".xml"), New XAttribute("ContentType", "application/vnd.openxmlformats-officedocument.spreadsheetml.worksheet+xml")))
                bookRels.Add(New XElement(pr + "Relationship", New XAttribute("Id", "rId" & i), New XAttribute("Type", "http://schemas.openxmlformats.org/officeDocument/2006/relationships/worksheet"), New XAttribute("Target", "worksheets/sheet" & i & ".xml")))
                sheetList.Add(New XElement(Main + "sheet", New XAttribute("name", sheets(i - 1).Name), New XAttribute("sheetId", i), New XAttribute(Rel + "id", "rId" & i)))
                Dim data As New XElement(Main + "sheetData")
                For Each g In sheets(i - 1).ExistingCells().Where(Function(c) c.Data IsNot Nothing OrElse Not String.IsNullOrEmpty(c.Formula)).GroupBy(Function(c) c.Row).OrderBy(Function(g2) g2.Key)
                    Dim row As New XElement(Main + "row", New XAttribute("r", g.Key + 1))
                    For Each c As Cell In g.OrderBy(Function(x) x.Column)
                        Dim e As New XElement(Main + "c", New XAttribute("r", c.Address))
                        If Not String.IsNullOrEmpty(c.Formula) Then e.Add(New XElement(Main + "f", c.Formula))
                        If c.Data IsNot Nothing AndAlso IsNumeric(c.Data) AndAlso Not TypeOf c.Data Is String Then
                            e.Add(New XElement(Main + "v", Convert.ToString(c.Data, CultureInfo.InvariantCulture)))
                        ElseIf c.Data IsNot Nothing Then
                            e.Add(New XAttribute("t", "inlineStr"), New XElement(Main + "is", New XElement(Main + "t", Convert.ToString(c.Data, CultureInfo.InvariantCulture))))
                        End If
                        row.Add(e)
                    Next
                    data.Add(row)
                Next
                Put(zip, "xl/worksheets/sheet" & i & ".xml", New XDocument(New XElement(Main + "worksheet", data)))
            Next
            Put(zip, "[Content_Types].xml", New XDocument(types))
            Put(zip, "_rels/.rels", New XDocument(New XElement(pr + "Relationships", New XElement(pr + "Relationship", New XAttribute("Id", "rId1"), New XAttribute("Type", "http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument"), New XAttribute("Target", "xl/workbook.xml")))))
            Put(zip, "xl/workbook.xml", New XDocument(New XElement(Main + "workbook", New XAttribute(XNamespace.Xmlns + "r", Rel), sheetList)))
            Put(zip, "xl/_rels/workbook.xml.rels", New XDocument(bookRels))
        End Sub
    End Module

End Namespace
