' Stand-in for the OWC11 Range, Font, Interior and Borders objects (Office Web Components 11, COM, not available
' here): a rectangle of a worksheet's cells; reading gives the top-left cell's setting, writing sets every cell.
Imports System.Globalization

Namespace OWC11

    Public Enum RangeKind
        Cells
        Rows
        Columns
    End Enum

    Public Class Range
        Implements IEnumerable

        Protected Friend ReadOnly Sheet As Worksheet
        Protected Friend ReadOnly LastRow As Integer
        Protected Friend ReadOnly LastColumn As Integer
        Private ReadOnly _kind As RangeKind

        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer

        Protected Friend Sub New(ByVal sheet As Worksheet, ByVal row As Integer, ByVal col As Integer, ByVal lastRow As Integer, ByVal lastCol As Integer, Optional ByVal kind As RangeKind = RangeKind.Cells)
            Me.Sheet = sheet
            Me.Row = row
            Me.Column = col
            Me.LastRow = lastRow
            Me.LastColumn = lastCol
            _kind = kind
        End Sub

        Friend Shared Function ColumnNumber(ByVal letters As String) As Integer
            Dim n As Integer = 0
            For Each ch As Char In letters.ToUpperInvariant()
                n = n * 26 + (AscW(ch) - AscW("A"c) + 1)
            Next
            Return n
        End Function

        Friend Shared Function ColumnLetters(ByVal col As Integer) As String
            Dim s As String = ""
            While col > 0
                Dim m As Integer = (col - 1) Mod 26
                s = ChrW(AscW("A"c) + m) & s
                col = (col - 1) \ 26
            End While
            Return s
        End Function

        Friend Shared Function Parse(ByVal sheet As Worksheet, ByVal address As String) As Range
            Dim parts As String() = address.Replace("$", "").Trim().Split(":"c)
            Dim a As Integer() = ParseRef(parts(0), True)
            Dim b As Integer() = ParseRef(parts(parts.Length - 1), False)
            Return sheet.NewRange(Math.Min(a(0), b(0)), Math.Min(a(1), b(1)), Math.Max(a(0), b(0)), Math.Max(a(1), b(1)))
        End Function

        ' {row, col} of "B3", "B" (whole column) or "3" (whole row); start picks the first or last row/column.
        Private Shared Function ParseRef(ByVal ref As String, ByVal start As Boolean) As Integer()
            Dim i As Integer = 0
            While i < ref.Length AndAlso Char.IsLetter(ref(i))
                i += 1
            End While
            Dim letters As String = ref.Substring(0, i), digits As String = ref.Substring(i)
            Dim col As Integer = If(letters = "", If(start, 1, Worksheet.MaxColumns), ColumnNumber(letters))
            Dim row As Integer = If(digits = "", If(start, 1, Worksheet.MaxRows), Integer.Parse(digits, CultureInfo.InvariantCulture))
            Return {row, col}
        End Function

        Private Iterator Function AllCells() As IEnumerable(Of CellData)
            For r As Integer = Row To LastRow
                For c As Integer = Column To LastColumn
                    Yield Sheet.Cell(r, c, True)
                Next
            Next
        End Function

        ' Cells that exist already (reading and clearing never create cells).
        Private Iterator Function Existing() As IEnumerable(Of CellData)
            For Each kv In Sheet.Data
                Dim r As Integer = CInt(kv.Key \ 100000L), c As Integer = CInt(kv.Key Mod 100000L)
                If r >= Row AndAlso r <= LastRow AndAlso c >= Column AndAlso c <= LastColumn Then Yield kv.Value
            Next
        End Function

        Private ReadOnly Property First As CellData
            Get
                Return If(Sheet.Cell(Row, Column, False), New CellData())
            End Get
        End Property

        Private ReadOnly Property IsLarge As Boolean
            Get
                Return CLng(LastRow - Row + 1) * (LastColumn - Column + 1) > 10000
            End Get
        End Property

        Private Sub SetAll(ByVal setter As Action(Of CellData))
            ' A range of more than 10000 cells sets only the cells that already exist, so
            ' formatting a whole column leaves cells created later at their defaults, while Excel
            ' covers those too. A1:B5000 is exactly 10000 cells and sets every cell.
            If IsLarge Then
                ' Whole rows/columns/sheet: the setting goes to the cells that exist.
                For Each c In Existing().ToList()
                    setter(c)
                Next
            Else
                For Each c In AllCells()
                    setter(c)
                Next
            End If
        End Sub

        Public ReadOnly Property Worksheet As Worksheet
            Get
                Return Sheet
            End Get
        End Property

        Public ReadOnly Property Application As Object
            Get
                Return Sheet.Application
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Select Case _kind
                    Case RangeKind.Rows : Return LastRow - Row + 1
                    Case RangeKind.Columns : Return LastColumn - Column + 1
                End Select
                Return (LastRow - Row + 1) * (LastColumn - Column + 1)
            End Get
        End Property

        ''' <summary>Cells(row, col) relative to this range; with one index, the n-th row, column or cell.</summary>
        Default Public ReadOnly Property Item(ByVal RowIndex As Object, Optional ByVal ColumnIndex As Object = Nothing) As Range
            Get
                If ColumnIndex IsNot Nothing Then
                    Dim c As Integer = If(TypeOf ColumnIndex Is String AndAlso Not IsNumeric(ColumnIndex), ColumnNumber(CStr(ColumnIndex)), CInt(ColumnIndex))
                    Return Sheet.NewRange(Row + CInt(RowIndex) - 1, Column + c - 1, Row + CInt(RowIndex) - 1, Column + c - 1)
                End If
                If TypeOf RowIndex Is String AndAlso Not IsNumeric(RowIndex) Then
                    Dim p As Range = Parse(Sheet, CStr(RowIndex))
                    Return Sheet.NewRange(p.Row, p.Column, p.LastRow, p.LastColumn, _kind)
                End If
                Dim i As Integer = CInt(RowIndex)
                Select Case _kind
                    Case RangeKind.Rows : Return Sheet.NewRange(Row + i - 1, Column, Row + i - 1, LastColumn)
                    Case RangeKind.Columns : Return Sheet.NewRange(Row, Column + i - 1, LastRow, Column + i - 1)
                End Select
                Dim width As Integer = LastColumn - Column + 1
                Dim r As Integer = Row + (i - 1) \ width, cc As Integer = Column + (i - 1) Mod width
                Return Sheet.NewRange(r, cc, r, cc)
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return Sheet.NewRange(Row, Column, LastRow, LastColumn)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return Sheet.NewRange(Row, Column, LastRow, LastColumn, RangeKind.Rows)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return Sheet.NewRange(Row, Column, LastRow, LastColumn, RangeKind.Columns)
            End Get
        End Property

        Public ReadOnly Property EntireColumn As Range
            Get
                Return Sheet.NewRange(1, Column, Worksheet.MaxRows, LastColumn, RangeKind.Columns)
            End Get
        End Property

        Public ReadOnly Property EntireRow As Range
            Get
                Return Sheet.NewRange(Row, 1, LastRow, Worksheet.MaxColumns, RangeKind.Rows)
            End Get
        End Property

        Public ReadOnly Property Range(ByVal Cell1 As Object, Optional ByVal Cell2 As Object = Nothing) As Range
            Get
                Dim r As Range = Sheet.Range(Cell1, Cell2)
                Return Sheet.NewRange(Row + r.Row - 1, Column + r.Column - 1, Row + r.LastRow - 1, Column + r.LastColumn - 1)
            End Get
        End Property

        Public ReadOnly Property Address(Optional ByVal RowAbsolute As Object = True, Optional ByVal ColumnAbsolute As Object = True, Optional ByVal ReferenceStyle As XlReferenceStyle = XlReferenceStyle.xlA1, Optional ByVal External As Object = Nothing, Optional ByVal RelativeTo As Object = Nothing) As String
            Get
                ' ReferenceStyle, External and RelativeTo are ignored, so the text is always A1
                ' style with no sheet name, while Excel's Address gives R1C1 text for xlR1C1 and
                ' adds the workbook and sheet for External.
                Dim rAbs As String = If(CBool(If(RowAbsolute, True)), "$", ""), cAbs As String = If(CBool(If(ColumnAbsolute, True)), "$", "")
                Dim a As String = cAbs & ColumnLetters(Column) & rAbs & Row
                If LastRow = Row AndAlso LastColumn = Column Then Return a
                Return a & ":" & cAbs & ColumnLetters(LastColumn) & rAbs & LastRow
            End Get
        End Property

        ''' <summary>One cell's value, or a 1-based two-dimensional array for several cells.</summary>
        Public Property Value As Object
            Get
                If LastRow = Row AndAlso LastColumn = Column Then Return First.Value
                Dim a As Array = Array.CreateInstance(GetType(Object), {LastRow - Row + 1, LastColumn - Column + 1}, {1, 1})
                For Each kv In Sheet.Data
                    Dim r As Integer = CInt(kv.Key \ 100000L), c As Integer = CInt(kv.Key Mod 100000L)
                    If r >= Row AndAlso r <= LastRow AndAlso c >= Column AndAlso c <= LastColumn Then a.SetValue(kv.Value.Value, r - Row + 1, c - Column + 1)
                Next
                Return a
            End Get
            Set(ByVal v As Object)
                If TypeOf v Is Array AndAlso CType(v, Array).Rank = 2 Then
                    Dim a As Array = CType(v, Array)
                    For r As Integer = 0 To a.GetLength(0) - 1
                        For c As Integer = 0 To a.GetLength(1) - 1
                            SetCellValue(Sheet.Cell(Row + r, Column + c, True), a.GetValue(a.GetLowerBound(0) + r, a.GetLowerBound(1) + c))
                        Next
                    Next
                Else
                    SetAll(Sub(c) SetCellValue(c, v))
                End If
            End Set
        End Property

        Public Property Value2 As Object
            Get
                Return Value
            End Get
            Set(ByVal v As Object)
                Value = v
            End Set
        End Property

        Private Shared Sub SetCellValue(ByVal c As CellData, ByVal v As Object)
            If TypeOf v Is String AndAlso CStr(v).StartsWith("=") Then
                c.Formula = CStr(v)
                c.Value = Nothing
            Else
                c.Formula = Nothing
                c.Value = If(TypeOf v Is String AndAlso CStr(v) = "", Nothing, v)
            End If
        End Sub

        ''' <summary>The formula kept as text; a cell without one gives its value as text.</summary>
        Public Property Formula As Object
            Get
                Dim c As CellData = First
                If Not String.IsNullOrEmpty(c.Formula) Then Return c.Formula
                Return If(c.Value Is Nothing, "", Convert.ToString(c.Value, CultureInfo.InvariantCulture))
            End Get
            Set(ByVal v As Object)
                SetAll(Sub(c) SetCellValue(c, v))
            End Set
        End Property

        ''' <summary>The value as shown: formatted by the number format when it is a number.</summary>
        Public ReadOnly Property Text As Object
            Get
                Dim c As CellData = First
                ' A formula cell with no value shows its formula text, because nothing here
                ' evaluates formulas, while the real control shows the result.
                If c.Value Is Nothing Then Return If(String.IsNullOrEmpty(c.Formula), "", c.Formula)
                If IsNumeric(c.Value) AndAlso Not TypeOf c.Value Is String AndAlso c.NumberFormat <> "General" AndAlso c.NumberFormat <> "@" Then
                    ' The format goes to Double.ToString as a .NET custom format with its quotes
                    ' removed, so it means what .NET makes of it. For example, 0.00 turns 3.5 into
                    ' 3.50, using the current culture's decimal sign.
                    Return CDbl(c.Value).ToString(c.NumberFormat.Replace("""", ""), CultureInfo.CurrentCulture)
                End If
                Return Convert.ToString(c.Value, CultureInfo.CurrentCulture)
            End Get
        End Property

        Public Property NumberFormat As Object
            Get
                Return First.NumberFormat
            End Get
            Set(ByVal v As Object)
                SetAll(Sub(c) c.NumberFormat = CStr(v))
            End Set
        End Property

        Public Property HorizontalAlignment As Object
            Get
                Return First.HAlign
            End Get
            Set(ByVal v As Object)
                SetAll(Sub(c) c.HAlign = v)
            End Set
        End Property

        Public Property VerticalAlignment As Object
            Get
                Return First.VAlign
            End Get
            Set(ByVal v As Object)
                SetAll(Sub(c) c.VAlign = v)
            End Set
        End Property

        Public Property WrapText As Object
            Get
                Return First.WrapText
            End Get
            Set(ByVal v As Object)
                SetAll(Sub(c) c.WrapText = CBool(v))
            End Set
        End Property

        Public Property Locked As Object
            Get
                Return First.Locked
            End Get
            Set(ByVal v As Object)
                SetAll(Sub(c) c.Locked = CBool(v))
            End Set
        End Property

        Public Property ColumnWidth As Object
            Get
                Dim w As Double = 8.43
                Return If(Sheet.ColumnWidths.TryGetValue(Column, w), w, 8.43)
            End Get
            Set(ByVal v As Object)
                For c As Integer = Column To LastColumn
                    Sheet.ColumnWidths(c) = CDbl(v)
                Next
            End Set
        End Property

        Public Property RowHeight As Object
            Get
                Dim h As Double = 12.75
                Return If(Sheet.RowHeights.TryGetValue(Row, h), h, 12.75)
            End Get
            Set(ByVal v As Object)
                ' At most 10001 rows from Row get the height, so on a whole-column range the later
                ' rows keep 12.75, while Excel sets every row.
                For r As Integer = Row To Math.Min(LastRow, Row + 10000)
                    Sheet.RowHeights(r) = CDbl(v)
                Next
            End Set
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Me)
            End Get
        End Property

        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(Me)
            End Get
        End Property

        Friend Function FirstCell() As CellData
            Return First
        End Function

        Friend Sub ForEachCell(ByVal setter As Action(Of CellData))
            SetAll(setter)
        End Sub

        Public Sub [Select]()
            Dim app As AxOWC11.AxSpreadsheet = TryCast(Sheet.Application, AxOWC11.AxSpreadsheet)
            If app IsNot Nothing Then app.SelectRange(Me)
        End Sub

        Public Sub Activate()
            [Select]()
        End Sub

        Public Sub ClearContents()
            For Each c In Existing()
                c.Value = Nothing
                c.Formula = Nothing
            Next
        End Sub

        Public Sub Clear()
            For Each key In Sheet.Data.Keys.ToList()
                Dim r As Integer = CInt(key \ 100000L), c As Integer = CInt(key Mod 100000L)
                If r >= Row AndAlso r <= LastRow AndAlso c >= Column AndAlso c <= LastColumn Then Sheet.Data.Remove(key)
            Next
        End Sub

        ''' <summary>
        ''' Shift is ignored: the range's rows are always inserted whole, whatever its columns,
        ''' while Excel's Insert moves only the range's cells, down or right as Shift says.
        ''' </summary>
        Public Sub Insert(Optional ByVal Shift As Object = Nothing)
            Sheet.InsertRows(Row, LastRow - Row + 1)
        End Sub

        Public Sub Delete(Optional ByVal Shift As Object = Nothing)
            Sheet.DeleteRows(Row, LastRow - Row + 1)
        End Sub

        ''' <summary>Copies the cells to Destination, or to the control's clipboard for a later Paste.</summary>
        Public Function Copy(Optional ByVal Destination As Object = Nothing) As Object
            ' With no Destination nothing reaches the Windows clipboard. The range goes to the
            ' control's CopySource, or to the shared Clipboard field when the sheet has no such
            ' control, so only AxSpreadsheet's Paste can use it.
            Dim target As Range = TryCast(Destination, Range)
            If target Is Nothing Then
                Dim app As AxOWC11.AxSpreadsheet = TryCast(Sheet.Application, AxOWC11.AxSpreadsheet)
                If app IsNot Nothing Then app.CopySource = Me Else AxOWC11.AxSpreadsheet.Clipboard = Me
                Return True
            End If
            PasteTo(target)
            Return True
        End Function

        Friend Sub PasteTo(ByVal target As Range)
            ' Only source cells that exist are copied, so target cells facing empty source cells
            ' keep their contents, while an Excel paste clears them. For example, A1:B1 with only
            ' A1 filled, pasted at C1, leaves D1 as it was.
            Dim copies As New List(Of Tuple(Of Integer, Integer, CellData))
            For Each kv In Sheet.Data
                Dim r As Integer = CInt(kv.Key \ 100000L), c As Integer = CInt(kv.Key Mod 100000L)
                If r >= Row AndAlso r <= LastRow AndAlso c >= Column AndAlso c <= LastColumn Then
                    Dim d As CellData = kv.Value.Copy()
                    copies.Add(Tuple.Create(r - Row, c - Column, d))
                End If
            Next
            For Each t In copies
                target.Sheet.Data(CLng(target.Row + t.Item1) * 100000L + target.Column + t.Item2) = t.Item3
            Next
        End Sub

        Public Property Indent As Object
            Get
                Return First.Indent
            End Get
            Set(ByVal v As Object)
                SetAll(Sub(c) c.Indent = CInt(v))
            End Set
        End Property

        ' Position and size in points, from the column widths (a character is taken as 7.5 points) and row heights.
        Public ReadOnly Property Left As Double
            Get
                Dim x As Double = 0
                For c As Integer = 1 To Column - 1
                    x += CDbl(Sheet.Cells(1, c).ColumnWidth) * 7.5
                Next
                Return x
            End Get
        End Property

        Public ReadOnly Property Top As Double
            Get
                Dim y As Double = 0
                For r As Integer = 1 To Row - 1
                    y += CDbl(Sheet.Cells(r, 1).RowHeight)
                Next
                Return y
            End Get
        End Property

        Public ReadOnly Property Width As Double
            Get
                Dim x As Double = 0
                For c As Integer = Column To Math.Min(LastColumn, Worksheet.MaxColumns)
                    x += CDbl(Sheet.Cells(1, c).ColumnWidth) * 7.5
                Next
                Return x
            End Get
        End Property

        Public ReadOnly Property Height As Double
            Get
                Dim y As Double = 0
                For r As Integer = Row To Math.Min(LastRow, Row + 10000)
                    y += CDbl(Sheet.Cells(r, 1).RowHeight)
                Next
                Return y
            End Get
        End Property

        Public Sub BorderAround(Optional ByVal LineStyle As Object = Nothing, Optional ByVal Weight As Object = Nothing, Optional ByVal ColorIndex As Object = Nothing, Optional ByVal Color As Object = Nothing)
            ' Every cell of the range gets these settings, not just the outline, and ColorIndex is
            ' ignored, while Excel's BorderAround draws only the outer edge.
            Borders.LineStyle = LineStyle
            Borders.Weight = Weight
            Borders.Color = Color
        End Sub

        ''' <summary>Like Copy; the cells are cleared when pasted.</summary>
        Public Sub Cut(Optional ByVal Destination As Object = Nothing)
            Copy(Destination)
            Dim app As AxOWC11.AxSpreadsheet = TryCast(Sheet.Application, AxOWC11.AxSpreadsheet)
            If Destination Is Nothing AndAlso app IsNot Nothing Then app.CutPending = True Else If Destination IsNot Nothing Then Clear()
        End Sub

        Public Sub Paste()
            Dim app As AxOWC11.AxSpreadsheet = TryCast(Sheet.Application, AxOWC11.AxSpreadsheet)
            If app IsNot Nothing Then app.PasteAt(Me)
        End Sub

        ''' <summary>
        ''' The body is empty, so nothing is merged, while Excel's Merge joins the range into one
        ''' cell, or one per row with Across.
        ''' </summary>
        Public Sub Merge(Optional ByVal Across As Boolean = False)
        End Sub

        ''' <summary>
        ''' The body is empty, so widths and heights stay as they are, while Excel's AutoFit sizes
        ''' them to fit the contents.
        ''' </summary>
        Public Sub AutoFit()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim items As New List(Of Range)
            ' At most 100000 items are listed, so For Each over a larger range stops early, while
            ' Excel gives every item.
            For i As Integer = 1 To Math.Min(Count, 100000)
                items.Add(Item(i))
            Next
            Return items.GetEnumerator()
        End Function
    End Class

    Public Class Font
        Private ReadOnly _range As Range
        Friend Sub New(ByVal range As Range)
            _range = range
        End Sub
        Public Property Color As Object
            Get
                Return _range.FirstCell().FontColor
            End Get
            Set(ByVal v As Object)
                _range.ForEachCell(Sub(c) c.FontColor = v)
            End Set
        End Property
        Public Property Bold As Object
            Get
                Return _range.FirstCell().FontBold
            End Get
            Set(ByVal v As Object)
                _range.ForEachCell(Sub(c) c.FontBold = CBool(v))
            End Set
        End Property
        Public Property Italic As Object
            Get
                Return _range.FirstCell().FontItalic
            End Get
            Set(ByVal v As Object)
                _range.ForEachCell(Sub(c) c.FontItalic = CBool(v))
            End Set
        End Property
        Public Property Size As Object
            Get
                Return _range.FirstCell().FontSize
            End Get
            Set(ByVal v As Object)
                _range.ForEachCell(Sub(c) c.FontSize = CDbl(v))
            End Set
        End Property
        Public Property Name As Object
            Get
                Return _range.FirstCell().FontName
            End Get
            Set(ByVal v As Object)
                _range.ForEachCell(Sub(c) c.FontName = CStr(v))
            End Set
        End Property
        ''' <summary>"Bold", "Italic", "Bold Italic" or "Regular".</summary>
        Public Property FontStyle As Object
            Get
                Dim c As CellData = _range.FirstCell()
                Dim s As String = Trim(If(c.FontBold, "Bold ", "") & If(c.FontItalic, "Italic", ""))
                Return If(s = "", "Regular", s)
            End Get
            Set(ByVal v As Object)
                Dim s As String = CStr(v).ToLowerInvariant()
                _range.ForEachCell(Sub(c)
                                       c.FontBold = s.Contains("bold")
                                       c.FontItalic = s.Contains("italic")
                                   End Sub)
            End Set
        End Property
        Public Property Underline As Object
            Get
                Return _range.FirstCell().FontUnderline
            End Get
            Set(ByVal v As Object)
                _range.ForEachCell(Sub(c) c.FontUnderline = CInt(v))
            End Set
        End Property
    End Class

    Public Class Interior
        Private ReadOnly _range As Range
        Friend Sub New(ByVal range As Range)
            _range = range
        End Sub
        Public Property Color As Object
            Get
                Return _range.FirstCell().FillColor
            End Get
            Set(ByVal v As Object)
                _range.ForEachCell(Sub(c) c.FillColor = v)
            End Set
        End Property
    End Class

    Public Class Borders
        Private ReadOnly _range As Range
        Friend Sub New(ByVal range As Range)
            _range = range
        End Sub
        Default Public ReadOnly Property Item(ByVal Index As Object) As Borders
            Get
                ' Index is ignored, so every edge index gives these same Borders for the whole
                ' range and setting one edge sets all of them, while in Excel Borders(index) is
                ' that single edge.
                Return Me
            End Get
        End Property
        Public Property Color As Object
            Get
                Return _range.FirstCell().BorderColor
            End Get
            Set(ByVal v As Object)
                _range.ForEachCell(Sub(c) c.BorderColor = v)
            End Set
        End Property
        Public Property LineStyle As Object
            Get
                Return _range.FirstCell().BorderLineStyle
            End Get
            Set(ByVal v As Object)
                _range.ForEachCell(Sub(c) c.BorderLineStyle = v)
            End Set
        End Property
        Public Property Weight As Object
            Get
                Return _range.FirstCell().BorderWeight
            End Get
            Set(ByVal v As Object)
                _range.ForEachCell(Sub(c) c.BorderWeight = v)
            End Set
        End Property
    End Class

End Namespace
