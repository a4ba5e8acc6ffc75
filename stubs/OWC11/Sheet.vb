' Stand-in for the OWC11 spreadsheet object model (Office Web Components 11, COM, not available here): worksheets
' that keep cell values, formulas (as text), number formats, fonts, fills, borders, sizes, locks and protection,
' and ranges over them. Only the members the 004 callers use; written from those callers.
Namespace OWC11

    Public Enum XlReferenceStyle
        xlA1 = 1
        xlR1C1 = -4150
    End Enum

    Public Enum XlHAlign
        xlHAlignGeneral = 1
        xlHAlignLeft = -4131
        xlHAlignCenter = -4108
        xlHAlignRight = -4152
    End Enum

    Public Enum XlVAlign
        xlVAlignTop = -4160
        xlVAlignCenter = -4108
        xlVAlignBottom = -4107
    End Enum

    Public Enum XlUnderlineStyle
        xlUnderlineStyleNone = -4142
        xlUnderlineStyleSingle = 2
        xlUnderlineStyleDouble = -4119
    End Enum

    Public Enum SheetExportActionEnum
        ssExportActionNone = 0
        ssExportActionOpenInExcel = 1
        ActionSheetActive = ssExportActionNone
        ecEntire = ssExportActionNone
    End Enum

    Public Enum SheetExportFormat
        ssExportXMLSpreadsheet = 0
        ssExportHTML = 1
        ssExportXls = 2
        ExportXML = ssExportXMLSpreadsheet
        ecHTML = ssExportHTML
    End Enum

    Public Enum OCCommandId
        ocCommandDelete = 1004
    End Enum

    ''' <summary>A value handed to an event by reference: the handler reads and replaces Value.</summary>
    Public Class [ByRef]
        Public Property Value As Object
        Public Sub New(ByVal value As Object)
            Me.Value = value
        End Sub
        Public Overrides Function ToString() As String
            Return If(Value Is Nothing, "", Value.ToString())
        End Function
        Public Shared Widening Operator CType(ByVal b As [ByRef]) As String
            Return If(b Is Nothing, "", b.ToString())
        End Operator
    End Class

    ''' <summary>What one cell keeps.</summary>
    Friend Class CellData
        Public Value As Object
        Public Formula As String
        Public NumberFormat As String = "General"
        Public FontName As String = "Arial"
        Public FontSize As Double = 10
        Public FontBold As Boolean
        Public FontItalic As Boolean
        Public FontUnderline As Integer = XlUnderlineStyle.xlUnderlineStyleNone
        Public FontColor As Object = 0
        Public FillColor As Object
        Public BorderColor As Object
        Public BorderLineStyle As Object
        Public BorderWeight As Object
        Public HAlign As Object = XlHAlign.xlHAlignGeneral
        Public VAlign As Object = XlVAlign.xlVAlignBottom
        Public WrapText As Boolean
        Public Locked As Boolean = True
        Public Indent As Integer
        Public Function Copy() As CellData
            Return CType(MemberwiseClone(), CellData)
        End Function
    End Class

    Public Class Protection
        Public Property Enabled As Boolean
        Public Property AllowInsertingRows As Boolean
        Public Property AllowDeletingRows As Boolean
        Public Property AllowInsertingColumns As Boolean
        Public Property AllowDeletingColumns As Boolean
        Public Property AllowFormattingCells As Boolean
        Public Property AllowSizingAllRows As Boolean
        Public Property AllowSizingAllColumns As Boolean
    End Class

    Public Class Worksheet
        Public Const MaxRows As Integer = 65536
        Public Const MaxColumns As Integer = 256
        Friend ReadOnly Data As New Dictionary(Of Long, CellData)
        Friend ReadOnly ColumnWidths As New Dictionary(Of Integer, Double)
        Friend ReadOnly RowHeights As New Dictionary(Of Integer, Double)
        Protected Friend ReadOnly Owner As Worksheets

        Public Property Name As String
        Public ReadOnly Property Protection As New Protection
        Public Property Scrollbars As Object
        Public Property Gridlines As Boolean = True
        Public Property DisplayHeading As Boolean = True
        Public Property Visible As Object = True

        ''' <summary>Makes the range objects of this sheet (a derived sheet hands out its own range type).</summary>
        Protected Friend Overridable Function NewRange(ByVal row As Integer, ByVal col As Integer, ByVal lastRow As Integer, ByVal lastCol As Integer, Optional ByVal kind As RangeKind = RangeKind.Cells) As Range
            Return New Range(Me, row, col, lastRow, lastCol, kind)
        End Function

        Protected Friend Sub New(ByVal owner As Worksheets, ByVal name As String)
            Me.Owner = owner
            Me.Name = name
        End Sub

        Public ReadOnly Property Index As Integer
            Get
                Return Owner.IndexOf(Me) + 1
            End Get
        End Property

        Public ReadOnly Property Application As Object
            Get
                Return Owner.Application
            End Get
        End Property

        Public ReadOnly Property ProtectContents As Boolean
            Get
                Return Protection.Enabled
            End Get
        End Property

        Public Sub Protect(Optional ByVal Password As Object = Nothing, Optional ByVal DrawingObjects As Object = Nothing, Optional ByVal Contents As Object = Nothing, Optional ByVal Scenarios As Object = Nothing)
            Protection.Enabled = True
        End Sub

        Public Sub Unprotect(Optional ByVal Password As Object = Nothing)
            Protection.Enabled = False
        End Sub

        Public Sub Activate()
            Owner.Active = Me
        End Sub

        ''' <summary>Pastes the control's copied (or cut) range at Destination.</summary>
        Public Sub Paste(Optional ByVal Destination As Object = Nothing, Optional ByVal Link As Object = Nothing)
            Dim app As AxOWC11.AxSpreadsheet = TryCast(Application, AxOWC11.AxSpreadsheet)
            If app IsNot Nothing Then app.PasteAt(If(TryCast(Destination, Range), app.ActiveCell))
        End Sub

        ''' <summary>Scrolls the control so that the point (in points) is shown.</summary>
        Public Sub ScrollIntoView(ByVal Left As Object, ByVal Top As Object, Optional ByVal Width As Object = Nothing, Optional ByVal Height As Object = Nothing, Optional ByVal Start As Object = Nothing)
            ' Left, Width, Height and Start are ignored, so only the vertical position is used and
            ' the control is scrolled to a row. The real method also scrolls horizontally to bring
            ' the given rectangle into view.
            Dim app As AxOWC11.AxSpreadsheet = TryCast(Application, AxOWC11.AxSpreadsheet)
            If app Is Nothing Then Return
            Dim y As Double = 0, r As Integer = 1
            While y + CDbl(Cells(r, 1).RowHeight) <= CDbl(Top) AndAlso r < MaxRows
                y += CDbl(Cells(r, 1).RowHeight)
                r += 1
            End While
            app.ScrollToRow(r)
        End Sub

        Public Sub [Select]()
            Owner.Active = Me
        End Sub

        Friend Function Cell(ByVal row As Integer, ByVal col As Integer, ByVal create As Boolean) As CellData
            Dim key As Long = CLng(row) * 100000L + col
            Dim c As CellData = Nothing
            If Not Data.TryGetValue(key, c) AndAlso create Then
                c = New CellData()
                Data(key) = c
            End If
            Return c
        End Function

        ''' <summary>A range by address ("A1", "$A$1:C5", "A:B", "3:4") or by its two corner cells.</summary>
        Public ReadOnly Property Range(ByVal Cell1 As Object, Optional ByVal Cell2 As Object = Nothing) As Range
            Get
                Dim r As Range = If(TypeOf Cell1 Is Range, CType(Cell1, Range), OWC11.Range.Parse(Me, CStr(Cell1)))
                If Cell2 Is Nothing Then Return r
                Dim r2 As Range = If(TypeOf Cell2 Is Range, CType(Cell2, Range), OWC11.Range.Parse(Me, CStr(Cell2)))
                Return NewRange(Math.Min(r.Row, r2.Row), Math.Min(r.Column, r2.Column), Math.Max(r.LastRow, r2.LastRow), Math.Max(r.LastColumn, r2.LastColumn))
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return NewRange(1, 1, MaxRows, MaxColumns)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return NewRange(1, 1, MaxRows, MaxColumns, RangeKind.Rows)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return NewRange(1, 1, MaxRows, MaxColumns, RangeKind.Columns)
            End Get
        End Property

        ''' <summary>From A1 to the last row and column that hold anything.</summary>
        Public ReadOnly Property UsedRange As Range
            Get
                ' In this stub the range always starts at A1 and counts only cells with a value or
                ' formula. The real UsedRange starts at the first used cell and also counts cells
                ' that only carry formatting.
                Dim lastRow As Integer = 1, lastCol As Integer = 1
                For Each key As Long In Data.Keys
                    Dim c As CellData = Data(key)
                    If c.Value Is Nothing AndAlso String.IsNullOrEmpty(c.Formula) Then Continue For
                    lastRow = Math.Max(lastRow, CInt(key \ 100000L))
                    lastCol = Math.Max(lastCol, CInt(key Mod 100000L))
                Next
                Return NewRange(1, 1, lastRow, lastCol)
            End Get
        End Property

        Friend Sub InsertRows(ByVal atRow As Integer, ByVal count As Integer)
            Dim moved As New Dictionary(Of Long, CellData)
            For Each kv In Data
                Dim r As Integer = CInt(kv.Key \ 100000L), c As Integer = CInt(kv.Key Mod 100000L)
                moved(CLng(If(r >= atRow, r + count, r)) * 100000L + c) = kv.Value
            Next
            Data.Clear()
            For Each kv In moved
                Data(kv.Key) = kv.Value
            Next
        End Sub

        Friend Sub DeleteRows(ByVal atRow As Integer, ByVal count As Integer)
            Dim moved As New Dictionary(Of Long, CellData)
            For Each kv In Data
                Dim r As Integer = CInt(kv.Key \ 100000L), c As Integer = CInt(kv.Key Mod 100000L)
                If r >= atRow AndAlso r < atRow + count Then Continue For
                moved(CLng(If(r >= atRow + count, r - count, r)) * 100000L + c) = kv.Value
            Next
            Data.Clear()
            For Each kv In moved
                Data(kv.Key) = kv.Value
            Next
        End Sub
    End Class

    Public Class Worksheets
        Implements IEnumerable
        Private ReadOnly _list As New List(Of Worksheet)
        Protected Friend Active As Worksheet
        Protected Friend ReadOnly Application As Object

        ''' <summary>Makes the sheets of this collection (a derived workbook hands out its own sheet type).</summary>
        Protected Friend NewSheet As Func(Of Worksheets, String, Worksheet) = Function(o, n) New Worksheet(o, n)

        Protected Friend Sub New(ByVal application As Object)
            Me.Application = application
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Object) As Worksheet
            Get
                ' A name that matches no sheet gives Nothing in this stub, where the real
                ' collection raises an error. A number outside 1 to Count fails on the list
                ' instead.
                If TypeOf Index Is String Then Return _list.FirstOrDefault(Function(s) String.Equals(s.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                Return _list(CInt(Index) - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property

        ''' <summary>
        ''' Before, After, Count and Type are ignored, so this stub always appends exactly one sheet
        ''' at the end. In the real collection, these arguments decide where the new sheets go and
        ''' how many are added.
        ''' </summary>
        Public Function Add(Optional ByVal Before As Object = Nothing, Optional ByVal After As Object = Nothing, Optional ByVal Count As Object = Nothing, Optional ByVal Type As Object = Nothing) As Worksheet
            Dim n As Integer = _list.Count + 1
            While _list.Any(Function(s) s.Name = "Sheet" & n)
                n += 1
            End While
            Dim ws As Worksheet = NewSheet(Me, "Sheet" & n)
            _list.Add(ws)
            Active = ws
            Return ws
        End Function

        Friend Function IndexOf(ByVal ws As Worksheet) As Integer
            Return _list.IndexOf(ws)
        End Function

        Protected Friend Sub Clear()
            _list.Clear()
            Active = Nothing
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.GetEnumerator()
        End Function
    End Class

End Namespace
