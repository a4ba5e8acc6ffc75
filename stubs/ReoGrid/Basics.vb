' Stand-in for the unvell ReoGrid worksheet library (not served here): positions, colours, styles and the event
' arguments its callers use. Written from the 004 callers.
Imports System.Globalization

Namespace unvell.ReoGrid

    Public Enum ReoGridHorAlign
        General = 0
        Left = 1
        Center = 2
        Right = 3
    End Enum

    Public Enum ReoGridVerAlign
        General = 0
        Top = 1
        Middle = 2
        Bottom = 3
    End Enum

    Public Enum TextWrapMode
        NoWrap = 0
        WordBreak = 1
        BreakAll = 2
    End Enum

    Public Enum EndEditReason
        NormalFinish = 0
        Cancel = 1
    End Enum

    Public Enum WorksheetSelectionStyle
        None = 0
        [Default] = 1
        FocusRect = 2
    End Enum

    <Flags>
    Public Enum CellElementFlag
        Data = 1
        Formula = 2
        Style = 4
        Border = 8
        Body = 16
        All = 31
    End Enum

    Public Structure CellPosition
        Public Property Row As Integer
        Public Property Col As Integer
        Public Sub New(ByVal row As Integer, ByVal col As Integer)
            Me.Row = row
            Me.Col = col
        End Sub
        ''' <summary>From an A1 address.</summary>
        Public Sub New(ByVal address As String)
            Dim a As String = address.Replace("$", "").Trim()
            Dim i As Integer = 0, c As Integer = 0
            While i < a.Length AndAlso Char.IsLetter(a(i))
                c = c * 26 + (AscW(Char.ToUpperInvariant(a(i))) - 64)
                i += 1
            End While
            Row = Integer.Parse(a.Substring(i), CultureInfo.InvariantCulture) - 1
            Col = c - 1
        End Sub
        Friend Shared Function ColumnName(ByVal col As Integer) As String
            Dim s As String = "", n As Integer = col + 1
            While n > 0
                s = ChrW(65 + (n - 1) Mod 26) & s
                n = (n - 1) \ 26
            End While
            Return s
        End Function
        Public Function ToAddress() As String
            Return ColumnName(Col) & (Row + 1).ToString(CultureInfo.InvariantCulture)
        End Function
        Public Overrides Function ToString() As String
            Return ToAddress()
        End Function
    End Structure

    Public Structure RangePosition
        Public Property Row As Integer
        Public Property Col As Integer
        Public Property Rows As Integer
        Public Property Cols As Integer
        Public Sub New(ByVal row As Integer, ByVal col As Integer, ByVal rows As Integer, ByVal cols As Integer)
            Me.Row = row
            Me.Col = col
            Me.Rows = rows
            Me.Cols = cols
        End Sub
        Public Sub New(ByVal startPos As CellPosition, ByVal endPos As CellPosition)
            Me.New(Math.Min(startPos.Row, endPos.Row), Math.Min(startPos.Col, endPos.Col), Math.Abs(endPos.Row - startPos.Row) + 1, Math.Abs(endPos.Col - startPos.Col) + 1)
        End Sub
        ''' <summary>From "A1" or "A1:C3".</summary>
        Public Sub New(ByVal address As String)
            ' Each side must be a cell address with a letter column and a row number. A
            ' whole-column address such as A:C fails in the row-number parse here, while ReoGrid
            ' accepts whole-row and whole-column addresses.
            Me.New(New CellPosition(address.Split(":"c)(0)), New CellPosition(address.Split(":"c).Last()))
        End Sub
        Public ReadOnly Property EndRow As Integer
            Get
                Return Row + Rows - 1
            End Get
        End Property
        Public ReadOnly Property EndCol As Integer
            Get
                Return Col + Cols - 1
            End Get
        End Property
        Public ReadOnly Property StartPos As CellPosition
            Get
                Return New CellPosition(Row, Col)
            End Get
        End Property
        Public ReadOnly Property EndPos As CellPosition
            Get
                Return New CellPosition(EndRow, EndCol)
            End Get
        End Property
        Public ReadOnly Property IsSingleCell As Boolean
            Get
                Return Rows = 1 AndAlso Cols = 1
            End Get
        End Property
        Public Function Contains(ByVal pos As CellPosition) As Boolean
            Return pos.Row >= Row AndAlso pos.Row <= EndRow AndAlso pos.Col >= Col AndAlso pos.Col <= EndCol
        End Function
        Public Function ToAddress() As String
            If IsSingleCell Then Return StartPos.ToAddress()
            Return StartPos.ToAddress() & ":" & EndPos.ToAddress()
        End Function
        Public Overrides Function ToString() As String
            Return ToAddress()
        End Function
    End Structure

    Public Enum RangeBorderStyle
        None = 0
        BlackSolid = 1
        GraySolid = 2
        SilverSolid = 3
    End Enum

    ''' <summary>The outside border of a cell or range.</summary>
    Public Class RangeBorders
        Private ReadOnly _cells As Func(Of IEnumerable(Of Cell))
        Friend Sub New(ByVal cells As Func(Of IEnumerable(Of Cell)))
            _cells = cells
        End Sub
        Public Property Outside As RangeBorderStyle
            Get
                Dim first As Cell = _cells().FirstOrDefault()
                Return If(first Is Nothing, RangeBorderStyle.None, first.BorderStyle)
            End Get
            Set(ByVal value As RangeBorderStyle)
                ' Every cell in the range gets this border style, not only the cells along its
                ' outer edge as ReoGrid does. The getter reads only the first cell, so a range
                ' whose cells differ reports the first cell's style.
                For Each c As Cell In _cells()
                    c.BorderStyle = value
                Next
            End Set
        End Property
    End Class

    ''' <summary>The style a cell keeps.</summary>
    Public Class WorksheetRangeStyle
        Public Property BackColor As Graphics.SolidColor = Graphics.SolidColor.Transparent
        Public Property TextColor As Graphics.SolidColor = Graphics.SolidColor.Black
        Public Property HAlign As ReoGridHorAlign
        Public Property VAlign As ReoGridVerAlign
        Public Property TextWrapMode As TextWrapMode
        Public Property FontName As String = "Calibri"
        Public Property FontSize As Single = 10.25!
        Public Property Bold As Boolean
        Public Property Italic As Boolean
        Public Property Underline As Boolean
        Public Property Indent As Integer
        Public Property TextWrap As TextWrapMode
            Get
                Return TextWrapMode
            End Get
            Set(ByVal value As TextWrapMode)
                TextWrapMode = value
            End Set
        End Property
        Public Property VerticalAlign As ReoGridVerAlign
            Get
                Return VAlign
            End Get
            Set(ByVal value As ReoGridVerAlign)
                VAlign = value
            End Set
        End Property
        Public Property HorizontalAlign As ReoGridHorAlign
            Get
                Return HAlign
            End Get
            Set(ByVal value As ReoGridHorAlign)
                HAlign = value
            End Set
        End Property
        Friend Function Copy() As WorksheetRangeStyle
            Return CType(MemberwiseClone(), WorksheetRangeStyle)
        End Function
    End Class

End Namespace

Namespace unvell.ReoGrid.Graphics

    Public Structure SolidColor
        Public Property A As Byte
        Public Property R As Byte
        Public Property G As Byte
        Public Property B As Byte
        Public Sub New(ByVal a As Byte, ByVal r As Byte, ByVal g As Byte, ByVal b As Byte)
            Me.A = a
            Me.R = r
            Me.G = g
            Me.B = b
        End Sub
        Public Sub New(ByVal r As Byte, ByVal g As Byte, ByVal b As Byte)
            Me.New(255, r, g, b)
        End Sub
        ''' <summary>From "#RRGGBB" or "#AARRGGBB".</summary>
        Public Sub New(ByVal hex As String)
            Dim h As String = hex.TrimStart("#"c)
            Dim v As UInteger = UInteger.Parse(h, NumberStyles.HexNumber, CultureInfo.InvariantCulture)
            If h.Length <= 6 Then v = v Or &HFF000000UI
            A = CByte(v >> 24)
            R = CByte((v >> 16) And &HFFUI)
            G = CByte((v >> 8) And &HFFUI)
            B = CByte(v And &HFFUI)
        End Sub
        Public ReadOnly Property IsTransparent As Boolean
            Get
                Return A = 0
            End Get
        End Property
        Public Function ToArgb() As Integer
            Return Color.FromArgb(A, R, G, B).ToArgb()
        End Function
        Public Shared Function FromArgb(ByVal argb As Integer) As SolidColor
            Return Color.FromArgb(argb)
        End Function
        Public Shared Widening Operator CType(ByVal c As Color) As SolidColor
            Return New SolidColor(c.A, c.R, c.G, c.B)
        End Operator
        Public Shared Widening Operator CType(ByVal c As SolidColor) As Color
            Return Color.FromArgb(c.A, c.R, c.G, c.B)
        End Operator
        Public Shared Operator =(ByVal x As SolidColor, ByVal y As SolidColor) As Boolean
            Return x.A = y.A AndAlso x.R = y.R AndAlso x.G = y.G AndAlso x.B = y.B
        End Operator
        Public Shared Operator <>(ByVal x As SolidColor, ByVal y As SolidColor) As Boolean
            Return Not x = y
        End Operator
        ' Against a Color too, so that a comparison with Color.White is not ambiguous with Color's own operator.
        Public Shared Operator =(ByVal x As SolidColor, ByVal y As Color) As Boolean
            Return x = CType(y, SolidColor)
        End Operator
        Public Shared Operator <>(ByVal x As SolidColor, ByVal y As Color) As Boolean
            Return Not x = CType(y, SolidColor)
        End Operator
        Public Shared ReadOnly Property Transparent As SolidColor = New SolidColor(0, 255, 255, 255)
        Public Shared ReadOnly Property Black As SolidColor = Color.Black
        Public Shared ReadOnly Property White As SolidColor = Color.White
        Public Shared ReadOnly Property Red As SolidColor = Color.Red
        Public Shared ReadOnly Property LightSteelBlue As SolidColor = Color.LightSteelBlue
        Public Shared ReadOnly Property LightYellow As SolidColor = Color.LightYellow
        Public Shared ReadOnly Property Silver As SolidColor = Color.Silver
    End Structure

    Public Structure Point
        Public Property X As Single
        Public Property Y As Single
        Public Sub New(ByVal x As Single, ByVal y As Single)
            Me.X = x
            Me.Y = y
        End Sub
        Public Shared Widening Operator CType(ByVal p As Point) As System.Drawing.Point
            Return New System.Drawing.Point(CInt(p.X), CInt(p.Y))
        End Operator
        Public Shared Widening Operator CType(ByVal p As Point) As System.Drawing.PointF
            Return New System.Drawing.PointF(p.X, p.Y)
        End Operator
    End Structure

End Namespace

Namespace unvell.ReoGrid.Interaction
    Public Enum MouseButtons
        None = 0
        Left = 1
        Right = 2
        Middle = 4
    End Enum
End Namespace

Namespace unvell.ReoGrid.IO
    Public Enum FileFormat
        _Auto = 0
        ReoGridFormat = 1
        Excel2007 = 2
        CSV = 3
    End Enum
End Namespace

Namespace unvell.ReoGrid.DataFormat
    Public Enum CellDataFormatFlag
        General = 0
        Number = 1
        DateTime = 2
        Percent = 3
        Currency = 4
        Text = 5
    End Enum
End Namespace

Namespace unvell.ReoGrid.CellTypes
    ''' <summary>What a cell can host to draw itself and take mouse clicks.</summary>
    Public Class CellBody
        Public Property Cell As Cell
        Public Overridable Function OnMouseDown(ByVal e As Events.CellMouseEventArgs) As Boolean
            Return False
        End Function
    End Class
End Namespace

Namespace unvell.ReoGrid.Events

    Public Class CellEventArgs
        Inherits EventArgs
        Public ReadOnly Property Cell As Cell
        Public Sub New(ByVal cell As Cell)
            Me.Cell = cell
        End Sub
    End Class

    Public Class CellMouseEventArgs
        Inherits CellEventArgs
        Public ReadOnly Property CellPosition As CellPosition
        Public ReadOnly Property RelativePosition As Graphics.Point
        Public ReadOnly Property AbsolutePosition As Graphics.Point
        Public ReadOnly Property Buttons As Interaction.MouseButtons
        Public ReadOnly Property Clicks As Integer
        Public ReadOnly Property Worksheet As Worksheet
        Public Sub New(ByVal sheet As Worksheet, ByVal cell As Cell, ByVal relative As Graphics.Point, ByVal absolute As Graphics.Point, ByVal buttons As Interaction.MouseButtons, ByVal clicks As Integer)
            MyBase.New(cell)
            Worksheet = sheet
            CellPosition = cell.Position
            RelativePosition = relative
            AbsolutePosition = absolute
            Me.Buttons = buttons
            Me.Clicks = clicks
        End Sub
    End Class

    Public Class RangeEventArgs
        Inherits EventArgs
        Public ReadOnly Property Range As RangePosition
        Public Sub New(ByVal range As RangePosition)
            Me.Range = range
        End Sub
    End Class

    Public Class BeforeCellKeyDownEventArgs
        Inherits EventArgs
        Public ReadOnly Property CellPosition As CellPosition
        Public ReadOnly Property KeyCode As Keys
        Public Property IsCancelled As Boolean
        Public Sub New(ByVal pos As CellPosition, ByVal keyCode As Keys)
            CellPosition = pos
            Me.KeyCode = keyCode
        End Sub
    End Class

    Public Class CellBeforeEditEventArgs
        Inherits CellEventArgs
        Public Property IsCancelled As Boolean
        Public Property EditText As String
        Public Sub New(ByVal cell As Cell)
            MyBase.New(cell)
        End Sub
    End Class

    Public Class CellAfterEditEventArgs
        Inherits CellEventArgs
        Public Property NewData As Object
        Public Property EndReason As EndEditReason
        Public Sub New(ByVal cell As Cell, ByVal newData As Object)
            MyBase.New(cell)
            Me.NewData = newData
        End Sub
    End Class

End Namespace
