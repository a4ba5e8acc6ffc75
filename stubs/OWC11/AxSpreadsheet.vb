' Stand-in for the AxOWC11.AxSpreadsheet ActiveX host (Office Web Components 11 spreadsheet, COM, not available
' here): a plain grid control over OWC11 worksheets that keeps and returns cell values and formats, raises the
' edit/key/menu/change events its callers handle, and reads/writes its workbook as SpreadsheetML (XMLData, Export).
Imports System.Globalization
Imports System.Xml
Imports OWC11

Namespace AxOWC11

    Public Class ISpreadsheetEventSink_CommandExecuteEvent
        Public command As Object
        Public succeeded As Boolean
        Public Sub New(ByVal command As Object, ByVal succeeded As Boolean)
            Me.command = command
            Me.succeeded = succeeded
        End Sub
    End Class

    Public Class ISpreadsheetEventSink_EndEditEvent
        Public accept As Boolean
        Public finalValue As [ByRef]
        Public cancel As [ByRef]
        Public errorDescription As [ByRef]
        Public Sub New(ByVal accept As Boolean, ByVal finalValue As [ByRef], ByVal cancel As [ByRef], ByVal errorDescription As [ByRef])
            Me.accept = accept
            Me.finalValue = finalValue
            Me.cancel = cancel
            Me.errorDescription = errorDescription
        End Sub
    End Class

    Public Class ISpreadsheetEventSink_StartEditEvent
        Public selection As Object
        Public initialValue As [ByRef]
        Public cancel As [ByRef]
        Public errorDescription As [ByRef]
        Public Sub New(ByVal selection As Object, ByVal initialValue As [ByRef], ByVal cancel As [ByRef], ByVal errorDescription As [ByRef])
            Me.selection = selection
            Me.initialValue = initialValue
            Me.cancel = cancel
            Me.errorDescription = errorDescription
        End Sub
    End Class

    Public Class ISpreadsheetEventSink_KeyDownEvent
        Public keyCode As Integer
        Public shift As Integer
        Public Sub New(ByVal keyCode As Integer, ByVal shift As Integer)
            Me.keyCode = keyCode
            Me.shift = shift
        End Sub
    End Class

    Public Class ISpreadsheetEventSink_KeyPressEvent
        Public keyAscii As Integer
        Public Sub New(ByVal keyAscii As Integer)
            Me.keyAscii = keyAscii
        End Sub
    End Class

    Public Class ISpreadsheetEventSink_BeforeKeyPressEvent
        Public keyAscii As Integer
        Public cancel As [ByRef]
        Public Sub New(ByVal keyAscii As Integer, ByVal cancel As [ByRef])
            Me.keyAscii = keyAscii
            Me.cancel = cancel
        End Sub
    End Class

    Public Class ISpreadsheetEventSink_BeforeContextMenuEvent
        Public x As Integer
        Public y As Integer
        Public menu As [ByRef]
        Public cancel As [ByRef]
        Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal menu As [ByRef], ByVal cancel As [ByRef])
            Me.x = x
            Me.y = y
            Me.menu = menu
            Me.cancel = cancel
        End Sub
    End Class

    Public Class ISpreadsheetEventSink_SheetChangeEvent
        Public sh As Worksheet
        Public target As Range
        Public Sub New(ByVal sh As Worksheet, ByVal target As Range)
            Me.sh = sh
            Me.target = target
        End Sub
    End Class

    Public Delegate Sub ISpreadsheetEventSink_CommandExecuteEventHandler(ByVal sender As Object, ByVal e As ISpreadsheetEventSink_CommandExecuteEvent)
    Public Delegate Sub ISpreadsheetEventSink_EndEditEventHandler(ByVal sender As Object, ByVal e As ISpreadsheetEventSink_EndEditEvent)
    Public Delegate Sub ISpreadsheetEventSink_StartEditEventHandler(ByVal sender As Object, ByVal e As ISpreadsheetEventSink_StartEditEvent)
    Public Delegate Sub ISpreadsheetEventSink_KeyDownEventHandler(ByVal sender As Object, ByVal e As ISpreadsheetEventSink_KeyDownEvent)
    Public Delegate Sub ISpreadsheetEventSink_KeyPressEventHandler(ByVal sender As Object, ByVal e As ISpreadsheetEventSink_KeyPressEvent)
    Public Delegate Sub ISpreadsheetEventSink_BeforeKeyPressEventHandler(ByVal sender As Object, ByVal e As ISpreadsheetEventSink_BeforeKeyPressEvent)
    Public Delegate Sub ISpreadsheetEventSink_BeforeContextMenuEventHandler(ByVal sender As Object, ByVal e As ISpreadsheetEventSink_BeforeContextMenuEvent)
    Public Delegate Sub ISpreadsheetEventSink_SheetChangeEventHandler(ByVal sender As Object, ByVal e As ISpreadsheetEventSink_SheetChangeEvent)

    ''' <summary>The window settings the callers set.</summary>
    Public Class SpreadsheetWindow
        Private ReadOnly _owner As AxSpreadsheet
        Friend Sub New(ByVal owner As AxSpreadsheet)
            _owner = owner
        End Sub
        Public Property FreezePanes As Boolean
        Public Property DisplayColumnHeadings As Boolean
            Get
                Return _owner.View.ColumnHeadersVisible
            End Get
            Set(ByVal value As Boolean)
                _owner.View.ColumnHeadersVisible = value
            End Set
        End Property
        Public Property DisplayRowHeadings As Boolean
            Get
                Return _owner.View.RowHeadersVisible
            End Get
            Set(ByVal value As Boolean)
                _owner.View.RowHeadersVisible = value
            End Set
        End Property
        Public Property DisplayGridlines As Boolean
            Get
                Return _owner.View.CellBorderStyle <> DataGridViewCellBorderStyle.None
            End Get
            Set(ByVal value As Boolean)
                _owner.View.CellBorderStyle = If(value, DataGridViewCellBorderStyle.Single, DataGridViewCellBorderStyle.None)
            End Set
        End Property
        Public Property ViewableRange As String
            Get
                Return _owner.ViewableRange
            End Get
            Set(ByVal value As String)
                _owner.ViewableRange = value
            End Set
        End Property
    End Class

    Public Class AxSpreadsheet
        Inherits UserControl
        Implements System.ComponentModel.ISupportInitialize

        ' The designers bracket their settings with BeginInit/EndInit, as for the ActiveX host; nothing waits on them here.
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Friend ReadOnly View As New DataGridView()
        Private ReadOnly _sheets As Worksheets
        Private _viewable As String = ""
        Friend CopySource As Range

        Public Event CommandExecute As ISpreadsheetEventSink_CommandExecuteEventHandler
        Public Event EndEdit As ISpreadsheetEventSink_EndEditEventHandler
        Public Event StartEdit As ISpreadsheetEventSink_StartEditEventHandler
        Public Shadows Event KeyDown As ISpreadsheetEventSink_KeyDownEventHandler
        Public Shadows Event KeyPress As ISpreadsheetEventSink_KeyPressEventHandler
        Public Event BeforeKeyPress As ISpreadsheetEventSink_BeforeKeyPressEventHandler
        Public Event BeforeContextMenu As ISpreadsheetEventSink_BeforeContextMenuEventHandler
        Public Event SheetChange As ISpreadsheetEventSink_SheetChangeEventHandler
        Public Event SelectionChange As EventHandler

        Friend CutPending As Boolean
        Public Property EnableEvents As Boolean = True
        Public Property EnableAutoCalculate As Boolean = True
        Public Property AllowPropertyToolbox As Boolean
        Public Property DataSource As Object
        Public Property OcxState As AxHost.State
        Public ReadOnly Property ActiveWindow As SpreadsheetWindow

        Public Sub New()
            _sheets = New Worksheets(Me)
            _sheets.Add()
            ActiveWindow = New SpreadsheetWindow(Me)
            View.Dock = DockStyle.Fill
            View.VirtualMode = True
            View.AllowUserToAddRows = False
            View.AllowUserToDeleteRows = False
            View.SelectionMode = DataGridViewSelectionMode.CellSelect
            Controls.Add(View)
            AddHandler View.CellValueNeeded, AddressOf OnCellValueNeeded
            AddHandler View.CellValuePushed, AddressOf OnCellValuePushed
            AddHandler View.CellBeginEdit, AddressOf OnCellBeginEdit
            AddHandler View.KeyDown, AddressOf OnViewKeyDown
            AddHandler View.KeyPress, AddressOf OnViewKeyPress
            AddHandler View.CellMouseClick, AddressOf OnViewMouseClick
            AddHandler View.SelectionChanged, Sub(s, e) If EnableEvents Then RaiseEvent SelectionChange(Me, EventArgs.Empty)
            ShowSheet()
        End Sub

        Public ReadOnly Property Application As AxSpreadsheet
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Worksheets As Worksheets
            Get
                Return _sheets
            End Get
        End Property

        Public ReadOnly Property Sheets As Worksheets
            Get
                Return _sheets
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                If _sheets.Active Is Nothing Then _sheets.Add()
                Return _sheets.Active
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return ActiveSheet.Cells
            End Get
        End Property

        Public ReadOnly Property ActiveCell As Range
            Get
                Dim c As DataGridViewCell = View.CurrentCell
                Dim r As Integer = If(c Is Nothing, 1, c.RowIndex + 1), col As Integer = If(c Is Nothing, 1, c.ColumnIndex + 1)
                Return ActiveSheet.Cells(r, col)
            End Get
        End Property

        ''' <summary>The selected cells (their bounding rectangle).</summary>
        Public ReadOnly Property Selection As Range
            Get
                If View.SelectedCells.Count = 0 Then Return ActiveCell
                Dim cells = View.SelectedCells.Cast(Of DataGridViewCell)()
                Return New Range(ActiveSheet, cells.Min(Function(c) c.RowIndex) + 1, cells.Min(Function(c) c.ColumnIndex) + 1, cells.Max(Function(c) c.RowIndex) + 1, cells.Max(Function(c) c.ColumnIndex) + 1)
            End Get
        End Property

        ''' <summary>The range shown ("A1:F40"); empty shows the used range with a margin.</summary>
        Public Property ViewableRange As String
            Get
                Return _viewable
            End Get
            Set(ByVal value As String)
                _viewable = If(value, "")
                ShowSheet()
            End Set
        End Property

        Public Sub DoEvents()
            System.Windows.Forms.Application.DoEvents()
        End Sub

        Public Shadows Sub Refresh()
            ShowSheet()
            MyBase.Refresh()
        End Sub

        Friend Sub SelectRange(ByVal r As Range)
            If r.Worksheet IsNot ActiveSheet Then r.Worksheet.Activate()
            ShowSheet()
            If r.Row <= View.RowCount AndAlso r.Column <= View.ColumnCount Then View.CurrentCell = View(r.Column - 1, r.Row - 1)
        End Sub

        ''' <summary>Pastes the last copied range at Destination (a Range), or at the active cell.</summary>
        Public Sub Paste(Optional ByVal Destination As Object = Nothing, Optional ByVal Link As Object = Nothing)
            PasteAt(If(TryCast(Destination, Range), ActiveCell))
        End Sub

        Friend Sub PasteAt(ByVal target As Range)
            If CopySource Is Nothing Then Return
            CopySource.PasteTo(target)
            If CutPending Then
                CopySource.Clear()
                CopySource = Nothing
                CutPending = False
            End If
            ShowSheet()
        End Sub

        Friend Sub ScrollToRow(ByVal row As Integer)
            ShowSheet()
            If row <= View.RowCount Then View.FirstDisplayedScrollingRowIndex = row - 1
        End Sub

        Friend Sub ShowSheet()
            Dim rows As Integer, cols As Integer
            If _viewable <> "" Then
                Dim v As Range = ActiveSheet.Range(_viewable)
                rows = v.LastRow
                cols = v.LastColumn
            Else
                Dim u As Range = ActiveSheet.UsedRange
                rows = Math.Max(u.LastRow + 10, 50)
                cols = Math.Max(u.LastColumn + 2, 26)
            End If
            If View.ColumnCount <> cols Then
                View.Columns.Clear()
                For c As Integer = 1 To cols
                    View.Columns.Add(Range.ColumnLetters(c), Range.ColumnLetters(c))
                Next
            End If
            View.RowCount = rows
            View.Invalidate()
        End Sub

        Private Sub OnCellValueNeeded(ByVal sender As Object, ByVal e As DataGridViewCellValueEventArgs)
            e.Value = ActiveSheet.Cells(e.RowIndex + 1, e.ColumnIndex + 1).Text
        End Sub

        Private Sub OnCellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs)
            Dim target As Range = ActiveSheet.Cells(e.RowIndex + 1, e.ColumnIndex + 1)
            If ActiveSheet.Protection.Enabled AndAlso CBool(target.Locked) Then
                e.Cancel = True
                Return
            End If
            If Not EnableEvents Then Return
            Dim cancel As New [ByRef](False)
            RaiseEvent StartEdit(Me, New ISpreadsheetEventSink_StartEditEvent(target, New [ByRef](target.Formula), cancel, New [ByRef]("")))
            e.Cancel = CBool(cancel.Value)
        End Sub

        Private Sub OnCellValuePushed(ByVal sender As Object, ByVal e As DataGridViewCellValueEventArgs)
            Dim target As Range = ActiveSheet.Cells(e.RowIndex + 1, e.ColumnIndex + 1)
            Dim finalValue As New [ByRef](e.Value)
            Dim cancel As New [ByRef](False)
            If EnableEvents Then RaiseEvent EndEdit(Me, New ISpreadsheetEventSink_EndEditEvent(True, finalValue, cancel, New [ByRef]("")))
            If CBool(cancel.Value) Then Return
            Dim v As Object = finalValue.Value
            If TypeOf v Is String AndAlso Not CStr(v).StartsWith("=") AndAlso Double.TryParse(CStr(v), NumberStyles.Any, CultureInfo.CurrentCulture, Nothing) Then v = Double.Parse(CStr(v), CultureInfo.CurrentCulture)
            target.Value = v
            If EnableEvents Then RaiseEvent SheetChange(Me, New ISpreadsheetEventSink_SheetChangeEvent(ActiveSheet, target))
        End Sub

        Private Sub OnViewKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            If Not EnableEvents Then Return
            Dim shift As Integer = If(e.Shift, 1, 0) Or If(e.Control, 2, 0) Or If(e.Alt, 4, 0)
            RaiseEvent KeyDown(Me, New ISpreadsheetEventSink_KeyDownEvent(CInt(e.KeyCode), shift))
            If e.KeyCode = Keys.Delete AndAlso Not (ActiveSheet.Protection.Enabled AndAlso CBool(Selection.Locked)) Then
                Selection.ClearContents()
                View.Invalidate()
                RaiseEvent CommandExecute(Me, New ISpreadsheetEventSink_CommandExecuteEvent(OCCommandId.ocCommandDelete, True))
            End If
        End Sub

        Private Sub OnViewKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
            If Not EnableEvents Then Return
            Dim cancel As New [ByRef](False)
            RaiseEvent BeforeKeyPress(Me, New ISpreadsheetEventSink_BeforeKeyPressEvent(AscW(e.KeyChar), cancel))
            If CBool(cancel.Value) Then
                e.Handled = True
                Return
            End If
            RaiseEvent KeyPress(Me, New ISpreadsheetEventSink_KeyPressEvent(AscW(e.KeyChar)))
        End Sub

        Private Sub OnViewMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
            If e.Button <> MouseButtons.Right OrElse Not EnableEvents Then Return
            Dim menu As New [ByRef](Nothing), cancel As New [ByRef](False)
            Dim p As Point = View.PointToClient(Cursor.Position)
            RaiseEvent BeforeContextMenu(Me, New ISpreadsheetEventSink_BeforeContextMenuEvent(p.X, p.Y, menu, cancel))
            Dim strip As ContextMenuStrip = TryCast(menu.Value, ContextMenuStrip)
            If Not CBool(cancel.Value) AndAlso strip IsNot Nothing Then strip.Show(View, p)
        End Sub

        ''' <summary>The workbook as SpreadsheetML (Excel 2003 XML); setting it replaces the workbook.</summary>
        Public Property XMLData As String
            Get
                Return SpreadsheetML.Write(_sheets)
            End Get
            Set(ByVal value As String)
                SpreadsheetML.Read(_sheets, value)
                ShowSheet()
            End Set
        End Property

        ''' <summary>Loads the workbook from a SpreadsheetML file path or URL.</summary>
        Public Property XMLURL As String
            Get
                Return _xmlUrl
            End Get
            Set(ByVal value As String)
                _xmlUrl = value
                If Not String.IsNullOrEmpty(value) Then XMLData = New Net.WebClient().DownloadString(value)
            End Set
        End Property
        Private _xmlUrl As String

        Public Sub LoadDocument(ByVal path As String)
            XMLURL = path
        End Sub

        ''' <summary>Writes the workbook to a file: SpreadsheetML, or an HTML table of the active sheet.</summary>
        Public Sub Export(Optional ByVal Filename As String = "", Optional ByVal Action As SheetExportActionEnum = SheetExportActionEnum.ssExportActionNone, Optional ByVal Format As SheetExportFormat = SheetExportFormat.ssExportXMLSpreadsheet)
            If String.IsNullOrEmpty(Filename) Then Return
            If Format = SheetExportFormat.ssExportHTML Then
                IO.File.WriteAllText(Filename, SpreadsheetML.Html(ActiveSheet))
            Else
                IO.File.WriteAllText(Filename, XMLData)
            End If
        End Sub
    End Class

    ' SpreadsheetML 2003: the values, formulas and styles a worksheet keeps.
    Friend Module SpreadsheetML
        Private Const Ns As String = "urn:schemas-microsoft-com:office:spreadsheet"

        Function Write(ByVal sheets As Worksheets) As String
            Dim sb As New Text.StringBuilder()
            Using w As XmlWriter = XmlWriter.Create(sb, New XmlWriterSettings With {.Indent = True})
                w.WriteStartElement("Workbook", Ns)
                w.WriteAttributeString("xmlns", "ss", Nothing, Ns)
                For Each ws As Worksheet In sheets
                    w.WriteStartElement("Worksheet", Ns)
                    w.WriteAttributeString("Name", Ns, ws.Name)
                    w.WriteStartElement("Table", Ns)
                    For Each g In ws.Data.GroupBy(Function(kv) kv.Key \ 100000L).OrderBy(Function(x) x.Key)
                        w.WriteStartElement("Row", Ns)
                        w.WriteAttributeString("Index", Ns, g.Key.ToString(CultureInfo.InvariantCulture))
                        For Each kv In g.OrderBy(Function(x) x.Key)
                            Dim c As CellData = kv.Value
                            w.WriteStartElement("Cell", Ns)
                            w.WriteAttributeString("Index", Ns, (kv.Key Mod 100000L).ToString(CultureInfo.InvariantCulture))
                            If Not String.IsNullOrEmpty(c.Formula) Then w.WriteAttributeString("Formula", Ns, c.Formula)
                            If c.Value IsNot Nothing Then
                                Dim isNum As Boolean = IsNumeric(c.Value) AndAlso Not TypeOf c.Value Is String
                                w.WriteStartElement("Data", Ns)
                                w.WriteAttributeString("Type", Ns, If(isNum, "Number", "String"))
                                w.WriteString(Convert.ToString(c.Value, CultureInfo.InvariantCulture))
                                w.WriteEndElement()
                            End If
                            w.WriteEndElement()
                        Next
                        w.WriteEndElement()
                    Next
                    w.WriteEndElement()
                    w.WriteEndElement()
                Next
                w.WriteEndElement()
            End Using
            Return sb.ToString()
        End Function

        Sub Read(ByVal sheets As Worksheets, ByVal xml As String)
            sheets.Clear()
            Dim doc As New XmlDocument()
            doc.LoadXml(xml)
            Dim nm As New XmlNamespaceManager(doc.NameTable)
            nm.AddNamespace("ss", Ns)
            For Each wsNode As XmlElement In doc.SelectNodes("//ss:Worksheet", nm)
                Dim ws As Worksheet = sheets.Add()
                ws.Name = wsNode.GetAttribute("Name", Ns)
                Dim r As Integer = 0
                For Each rowNode As XmlElement In wsNode.SelectNodes("ss:Table/ss:Row", nm)
                    r = If(rowNode.HasAttribute("Index", Ns), Integer.Parse(rowNode.GetAttribute("Index", Ns), CultureInfo.InvariantCulture), r + 1)
                    Dim c As Integer = 0
                    For Each cellNode As XmlElement In rowNode.SelectNodes("ss:Cell", nm)
                        c = If(cellNode.HasAttribute("Index", Ns), Integer.Parse(cellNode.GetAttribute("Index", Ns), CultureInfo.InvariantCulture), c + 1)
                        Dim d As CellData = ws.Cell(r, c, True)
                        If cellNode.HasAttribute("Formula", Ns) Then d.Formula = cellNode.GetAttribute("Formula", Ns)
                        Dim data As XmlElement = CType(cellNode.SelectSingleNode("ss:Data", nm), XmlElement)
                        If data IsNot Nothing Then
                            d.Value = If(data.GetAttribute("Type", Ns) = "Number", CObj(Double.Parse(data.InnerText, CultureInfo.InvariantCulture)), data.InnerText)
                        End If
                    Next
                Next
            Next
            If sheets.Count > 0 Then sheets(1).Activate()
        End Sub

        Function Html(ByVal ws As Worksheet) As String
            Dim u As Range = ws.UsedRange
            Dim sb As New Text.StringBuilder("<html><body><table border=""1"">")
            For r As Integer = 1 To u.LastRow
                sb.Append("<tr>")
                For c As Integer = 1 To u.LastColumn
                    sb.Append("<td>").Append(Net.WebUtility.HtmlEncode(CStr(ws.Cells(r, c).Text))).Append("</td>")
                Next
                sb.Append("</tr>")
            Next
            Return sb.Append("</table></body></html>").ToString()
        End Function
    End Module

End Namespace
