' Stand-in for the DevExpress Spreadsheet control and document API (DevExpress.XtraSpreadsheet,
' DevExpress.Spreadsheet; commercial, not served here): worksheets of cells (0-based row/column) that keep values
' and protection, shown in a plain grid, loaded and saved as tab-separated text. Only the members the callers use.
Imports System.Globalization

Namespace DevExpress.Spreadsheet

    Public Enum DocumentFormat
        Undefined = 0
        Xlsx = 1
        Xls = 2
        Csv = 3
        Text = 4
    End Enum

    <Flags>
    Public Enum WorksheetProtectionPermissions
        None = 0
        SelectLockedCells = 1
        SelectUnlockedCells = 2
        [Default] = SelectLockedCells Or SelectUnlockedCells
    End Enum

    Public Class Cell
        Public ReadOnly Property Worksheet As Worksheet
        Public ReadOnly Property RowIndex As Integer
        Public ReadOnly Property ColumnIndex As Integer
        Friend Sub New(ByVal sheet As Worksheet, ByVal row As Integer, ByVal col As Integer)
            Worksheet = sheet
            RowIndex = row
            ColumnIndex = col
        End Sub
        Public Property Value As Object
            Get
                Dim v As Object = Nothing
                Worksheet.Values.TryGetValue(Tuple.Create(RowIndex, ColumnIndex), v)
                Return v
            End Get
            Set(ByVal v As Object)
                If v Is Nothing OrElse (TypeOf v Is String AndAlso CStr(v) = "") Then
                    Worksheet.Values.Remove(Tuple.Create(RowIndex, ColumnIndex))
                Else
                    Worksheet.Values(Tuple.Create(RowIndex, ColumnIndex)) = v
                End If
            End Set
        End Property
        Public Property Formula As String
            Get
                Return DisplayText
            End Get
            Set(ByVal v As String)
                ' The text is stored as a plain value and never evaluated, and the getter returns
                ' the display text. In DevExpress a formula is calculated, and Formula gives back
                ' the formula itself.
                Value = v
            End Set
        End Property
        Public Property FillColor As Color
            Get
                Dim c As Color = Color.Empty
                Return If(Worksheet.Fills.TryGetValue(Tuple.Create(RowIndex, ColumnIndex), c), c, Color.Empty)
            End Get
            Set(ByVal v As Color)
                Worksheet.Fills(Tuple.Create(RowIndex, ColumnIndex)) = v
            End Set
        End Property
        Public ReadOnly Property DisplayText As String
            Get
                Return Convert.ToString(Value, CultureInfo.CurrentCulture)
            End Get
        End Property
        ''' <summary>Takes the value and fill of source.</summary>
        Public Sub CopyFrom(ByVal source As Cell)
            ' Borders, fonts and number formats are not copied here, although DevExpress copies
            ' them as well.
            Value = source.Value
            If source.Worksheet.Fills.ContainsKey(Tuple.Create(source.RowIndex, source.ColumnIndex)) Then FillColor = source.FillColor
        End Sub
    End Class

    Public Class RowCollection
        Public ReadOnly Property Count As Integer
        Friend Sub New(ByVal count As Integer)
            Me.Count = count
        End Sub
    End Class

    Public Class Worksheet
        Friend ReadOnly Values As New Dictionary(Of Tuple(Of Integer, Integer), Object)
        Friend ReadOnly Fills As New Dictionary(Of Tuple(Of Integer, Integer), Color)
        Private ReadOnly _book As Workbook
        Private _password As String
        Public Property Name As String
        Public ReadOnly Property IsProtected As Boolean
        Public ReadOnly Property Permissions As WorksheetProtectionPermissions

        Friend Sub New(ByVal book As Workbook, ByVal name As String)
            _book = book
            Me.Name = name
        End Sub

        Public ReadOnly Property Index As Integer
            Get
                Return _book.Worksheets.IndexOf(Me)
            End Get
        End Property

        Public ReadOnly Property Cells(ByVal rowIndex As Integer, ByVal columnIndex As Integer) As Cell
            Get
                Return New Cell(Me, rowIndex, columnIndex)
            End Get
        End Property

        ''' <summary>The top-left cell of an A1 address.</summary>
        Default Public ReadOnly Property Item(ByVal address As String) As Cell
            Get
                Dim a As String = address.Replace("$", "").Split(":"c)(0)
                Dim i As Integer = 0, col As Integer = 0
                While i < a.Length AndAlso Char.IsLetter(a(i))
                    col = col * 26 + (AscW(Char.ToUpperInvariant(a(i))) - 64)
                    i += 1
                End While
                If i = 0 Then Throw New ArgumentException("Invalid cell reference: " & address)
                Return New Cell(Me, Integer.Parse(a.Substring(i), CultureInfo.InvariantCulture) - 1, col - 1)
            End Get
        End Property

        Public ReadOnly Property Cells(ByVal address As String) As Cell
            Get
                Return Item(address)
            End Get
        End Property

        ''' <summary>The rows in use (Count is the last used row + 1).</summary>
        Public ReadOnly Property Rows As RowCollection
            Get
                Return New RowCollection(If(Values.Count = 0, 0, Values.Keys.Max(Function(k) k.Item1) + 1))
            End Get
        End Property

        Public Sub Protect(ByVal password As String, ByVal permissions As WorksheetProtectionPermissions)
            _password = password
            _IsProtected = True
            _Permissions = permissions
        End Sub

        ''' <summary>False when the password does not match.</summary>
        Public Function Unprotect(ByVal password As String) As Boolean
            If _IsProtected AndAlso Not String.Equals(If(_password, ""), If(password, "")) Then Return False
            _IsProtected = False
            Return True
        End Function
    End Class

    Public Class WorksheetCollection
        Implements IEnumerable(Of Worksheet)
        Private ReadOnly _list As New List(Of Worksheet)
        Private ReadOnly _book As Workbook
        Friend Sub New(ByVal book As Workbook)
            _book = book
        End Sub
        Default Public ReadOnly Property Item(ByVal index As Object) As Worksheet
            Get
                If TypeOf index Is String Then Return _list.First(Function(w) w.Name = CStr(index))
                Return _list(CInt(index))
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property
        Public Property ActiveWorksheet As Worksheet
        Public Function Add(Optional ByVal name As String = Nothing) As Worksheet
            Dim ws As New Worksheet(_book, If(name, "Sheet" & (_list.Count + 1)))
            _list.Add(ws)
            If ActiveWorksheet Is Nothing Then ActiveWorksheet = ws
            Return ws
        End Function
        Friend Sub Clear()
            _list.Clear()
            ActiveWorksheet = Nothing
        End Sub
        Public Function IndexOf(ByVal ws As Worksheet) As Integer
            Return _list.IndexOf(ws)
        End Function
        Public Function GetEnumerator() As IEnumerator(Of Worksheet) Implements IEnumerable(Of Worksheet).GetEnumerator
            Return _list.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.GetEnumerator()
        End Function
    End Class

    ''' <summary>The workbook. Files are tab-separated text, one "[sheet name]" line before each sheet's rows.</summary>
    Public Class Workbook
        Public ReadOnly Property Worksheets As WorksheetCollection

        Public Sub New()
            Worksheets = New WorksheetCollection(Me)
            Worksheets.Add()
        End Sub

        Public Sub LoadDocument(ByVal path As String, Optional ByVal format As DocumentFormat = DocumentFormat.Undefined)
            Using s As IO.Stream = IO.File.OpenRead(path)
                LoadDocument(s, format)
            End Using
        End Sub

        ''' <summary>
        ''' The format argument is ignored, and each cell comes back as a string, so numbers saved
        ''' earlier are read as text. DevExpress reads Xlsx, Xls and Csv according to the format.
        ''' </summary>
        Public Sub LoadDocument(ByVal stream As IO.Stream, ByVal format As DocumentFormat)
            Worksheets.Clear()
            Dim ws As Worksheet = Nothing, r As Integer = 0
            Using rd As New IO.StreamReader(stream)
                While Not rd.EndOfStream
                    Dim line As String = rd.ReadLine()
                    If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                        ws = Worksheets.Add(line.Substring(1, line.Length - 2))
                        r = 0
                        Continue While
                    End If
                    If ws Is Nothing Then ws = Worksheets.Add()
                    Dim parts As String() = line.Split(ControlChars.Tab)
                    For c As Integer = 0 To parts.Length - 1
                        If parts(c) <> "" Then ws.Cells(r, c).Value = parts(c)
                    Next
                    r += 1
                End While
            End Using
            If Worksheets.Count = 0 Then Worksheets.Add()
        End Sub

        Public Sub SaveDocument(ByVal path As String, Optional ByVal format As DocumentFormat = DocumentFormat.Undefined)
            Using s As IO.Stream = IO.File.Create(path)
                SaveDocument(s, format)
            End Using
        End Sub

        Public Sub SaveDocument(ByVal stream As IO.Stream, ByVal format As DocumentFormat)
            Dim w As New IO.StreamWriter(stream)
            ' Whatever format is asked for, the output is this tab-separated text of display
            ' values. Fills, protection and formulas are lost, unlike DevExpress, which writes
            ' real Xlsx, Xls or Csv files.
            For Each ws As Worksheet In Worksheets
                w.WriteLine("[" & ws.Name & "]")
                If ws.Values.Count = 0 Then Continue For
                Dim lastRow As Integer = ws.Values.Keys.Max(Function(k) k.Item1), lastCol As Integer = ws.Values.Keys.Max(Function(k) k.Item2)
                For r As Integer = 0 To lastRow
                    w.WriteLine(String.Join(ControlChars.Tab, Enumerable.Range(0, lastCol + 1).Select(Function(c) ws.Cells(r, c).DisplayText)))
                Next
            Next
            w.Flush()
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraSpreadsheet

    Public Class SpreadsheetOptions
        Public ReadOnly Property Import As New ImportOptions
    End Class

    Public Class ImportOptions
        Public ReadOnly Property Txt As New TextImportOptions
        Public ReadOnly Property Csv As New TextImportOptions
    End Class

    ''' <summary>The encoding text files are read with.</summary>
    Public Class TextImportOptions
        Public Property Encoding As System.Text.Encoding = System.Text.Encoding.UTF8
    End Class

    Public Class SpreadsheetControl
        Inherits UserControl
        Implements System.ComponentModel.ISupportInitialize

        ''' <summary>The designers bracket the settings with these; nothing waits on them here.</summary>
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Private ReadOnly _view As New DataGridView With {.Dock = DockStyle.Fill, .VirtualMode = True, .AllowUserToAddRows = False, .RowCount = 0}
        Public ReadOnly Property Document As New Spreadsheet.Workbook

        Public Sub New()
            ' The grid shows only 26 columns and 100 rows. Cells outside them exist in the
            ' worksheet but cannot be seen or selected, whereas DevExpress shows the whole sheet.
            For c As Integer = 0 To 25
                _view.Columns.Add(ChrW(65 + c), ChrW(65 + c))
            Next
            _view.RowCount = 100
            Controls.Add(_view)
            AddHandler _view.CellValueNeeded, Sub(s, e) e.Value = ActiveWorksheet.Cells(e.RowIndex, e.ColumnIndex).DisplayText
            AddHandler _view.CellValuePushed, Sub(s, e) ActiveWorksheet.Cells(e.RowIndex, e.ColumnIndex).Value = e.Value
            ' Permissions are only recorded, so this stub refuses every edit on a protected sheet,
            ' including unlocked cells, which DevExpress lets the user change.
            AddHandler _view.CellBeginEdit, Sub(s, e) e.Cancel = [ReadOnly] OrElse ActiveWorksheet.IsProtected
        End Sub

        Public Property [ReadOnly] As Boolean
        Public ReadOnly Property Options As New SpreadsheetOptions

        ''' <summary>The selected cells' first cell.</summary>
        Public ReadOnly Property Selection As Spreadsheet.Cell
            Get
                ' DevExpress returns the whole selected range here, not one cell.
                Return ActiveCell
            End Get
        End Property

        Public ReadOnly Property ActiveWorksheet As Spreadsheet.Worksheet
            Get
                Return Document.Worksheets.ActiveWorksheet
            End Get
        End Property

        Public ReadOnly Property ActiveCell As Spreadsheet.Cell
            Get
                Dim c As DataGridViewCell = _view.CurrentCell
                Return ActiveWorksheet.Cells(If(c Is Nothing, 0, c.RowIndex), If(c Is Nothing, 0, c.ColumnIndex))
            End Get
        End Property

        Public Property SelectedCell As Spreadsheet.Cell
            Get
                Return ActiveCell
            End Get
            Set(ByVal value As Spreadsheet.Cell)
                If value.RowIndex < _view.RowCount AndAlso value.ColumnIndex < _view.ColumnCount Then _view.CurrentCell = _view(value.ColumnIndex, value.RowIndex)
            End Set
        End Property

        ''' <summary>True when the file was read; False when it is missing or cannot be read.</summary>
        Public Function LoadDocument(ByVal path As String, Optional ByVal format As Spreadsheet.DocumentFormat = Spreadsheet.DocumentFormat.Undefined) As Boolean
            If Not IO.File.Exists(path) Then Return False
            Try
                ' The Txt encoding is used for every format, Csv included. DevExpress uses the Csv
                ' options for CSV files.
                Using rd As New IO.StreamReader(path, Options.Import.Txt.Encoding)
                    Document.LoadDocument(New IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes(rd.ReadToEnd())), format)
                End Using
            Catch ex As IO.IOException
                Return False
            End Try
            _view.Invalidate()
            Return True
        End Function

        Public Sub SaveDocument(ByVal path As String, Optional ByVal format As Spreadsheet.DocumentFormat = Spreadsheet.DocumentFormat.Undefined)
            Document.SaveDocument(path, format)
        End Sub
    End Class

End Namespace
