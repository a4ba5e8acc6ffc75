' Stand-in for the Excel automation server (COM, ProgId "Excel.Application"; interop names
' Microsoft.Office.Interop.Excel; not available here): workbooks of worksheets that keep cells like the OWC11
' stand-in, opened and saved as SpreadsheetML. Only the members the callers use.
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Excel

    Public Enum XlBordersIndex
        xlDiagonalDown = 5
        xlDiagonalUp = 6
        xlEdgeLeft = 7
        xlEdgeTop = 8
        xlEdgeBottom = 9
        xlEdgeRight = 10
        xlInsideVertical = 11
        xlInsideHorizontal = 12
    End Enum

    Public Enum XlLineStyle
        xlContinuous = 1
        xlDash = -4115
        xlDot = -4118
        xlDouble = -4119
        xlLineStyleNone = -4142
    End Enum

    Public Enum XlBorderWeight
        xlHairline = 1
        xlThin = 2
        xlMedium = -4138
        xlThick = 4
    End Enum

    Public Enum XlSaveAsAccessMode
        xlNoChange = 1
        xlShared = 2
        xlExclusive = 3
    End Enum

    Public Enum XlFileFormat
        xlWorkbookNormal = -4143
        xlXMLSpreadsheet = 46
        xlOpenXMLWorkbook = 51
    End Enum

    Public Enum XlHAlign
        xlHAlignGeneral = 1
        xlHAlignLeft = -4131
        xlHAlignCenter = -4108
        xlHAlignRight = -4152
    End Enum

    Public Enum XlReferenceStyle
        xlA1 = 1
        xlR1C1 = -4150
    End Enum

    Public Enum XlSheetVisibility
        xlSheetVisible = -1
        xlSheetHidden = 0
        xlSheetVeryHidden = 2
    End Enum

    Public Enum Constants
        xlLeft = -4131
        xlRight = -4152
        xlCenter = -4108
        xlTop = -4160
        xlBottom = -4107
    End Enum

    <ProgId("Excel.Application")>
    Public Class Application
        Public ReadOnly Property Workbooks As Workbooks
        Public Property Visible As Boolean
        Public Property DisplayAlerts As Boolean = True
        Public Property ScreenUpdating As Boolean = True
        Public Property SheetsInNewWorkbook As Integer = 1
        Friend Selected As OWC11.Range
        Public ReadOnly Property Parent As Object

        Public Sub New()
            Workbooks = New Workbooks(Me)
            Parent = Me
        End Sub

        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return Workbooks.Active
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return If(Workbooks.Active Is Nothing, Nothing, CType(Workbooks.Active.ActiveSheet, Worksheet))
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return If(Workbooks.Active Is Nothing, Nothing, Workbooks.Active.Worksheets)
            End Get
        End Property

        ''' <summary>The first cell of the last selected range (A1 of the active sheet before any).</summary>
        Public ReadOnly Property ActiveCell As Range
            Get
                If Selected IsNot Nothing Then Return CType(Selected.Cells(1, 1), Range)
                Return If(ActiveSheet Is Nothing, Nothing, CType(ActiveSheet.Range("A1"), Range))
            End Get
        End Property

        ''' <summary>
        ''' Drops every workbook without saving or prompting, even with DisplayAlerts on, unlike
        ''' Excel, which asks about unsaved workbooks unless alerts are off.
        ''' </summary>
        Public Sub Quit()
            Workbooks.Close()
        End Sub
    End Class

    Public Class Workbooks
        Implements IEnumerable
        Private ReadOnly _list As New List(Of Workbook)
        Private ReadOnly _app As Application
        Friend Active As Workbook

        Friend Sub New(ByVal app As Application)
            _app = app
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Object) As Workbook
            Get
                ' A name that matches no workbook gives Nothing here, unlike Excel, which raises
                ' an error.
                If TypeOf index Is String Then Return _list.FirstOrDefault(Function(w) w.Name = CStr(index))
                Return _list(CInt(index) - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property

        ''' <summary>
        ''' Template is ignored, so every new workbook gets blank worksheets, unlike Excel, which
        ''' builds it from the given template.
        ''' </summary>
        Public Function Add(Optional ByVal Template As Object = Nothing) As Workbook
            Dim wb As New Workbook(_app)
            For i As Integer = 1 To Math.Max(1, _app.SheetsInNewWorkbook)
                wb.Worksheets.Add()
            Next
            wb.Worksheets(1).Activate()
            _list.Add(wb)
            Active = wb
            Return wb
        End Function

        ''' <summary>Opens a SpreadsheetML workbook file.</summary>
        Public Function Open(ByVal Filename As String, ParamArray rest As Object()) As Workbook
            ' The arguments after Filename, such as read-only and password, are ignored, unlike
            ' Excel.
            Dim wb As New Workbook(_app)
            wb.Load(Filename)
            _list.Add(wb)
            Active = wb
            Return wb
        End Function

        Public Sub Close()
            _list.Clear()
            Active = Nothing
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.GetEnumerator()
        End Function
    End Class

    Public Class _Workbook
        Private ReadOnly _sheets As Sheets
        Public Property FullName As String = ""
        Public ReadOnly Property Application As Application
        Public Property Saved As Boolean = True

        Friend Sub New(ByVal app As Application)
            Application = app
            _sheets = New Sheets(app)
        End Sub

        Public ReadOnly Property Name As String
            Get
                ' Every unsaved workbook is named Book1, whereas Excel numbers new books Book1,
                ' Book2 and so on.
                Return If(FullName = "", "Book1", IO.Path.GetFileName(FullName))
            End Get
        End Property

        Public ReadOnly Property Sheets As Sheets
            Get
                Return _sheets
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return _sheets
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Object
            Get
                Return _sheets.Current
            End Get
        End Property

        Friend Sub Load(ByVal path As String)
            Dim ax As New AxOWC11.AxSpreadsheet()
            ax.XMLData = IO.File.ReadAllText(Local(path))
            _sheets.CopyFrom(ax)
            FullName = path
        End Sub

        Private Shared Function Local(ByVal path As String) As String
            Return If(IO.Path.DirectorySeparatorChar = "/"c, path.Replace("\"c, "/"c), path)
        End Function

        ''' <summary>Writes the workbook as SpreadsheetML whatever the format asked.</summary>
        Public Sub SaveAs(Optional ByVal Filename As Object = Nothing, Optional ByVal FileFormat As Object = Nothing, Optional ByVal Password As Object = Nothing, Optional ByVal WriteResPassword As Object = Nothing, Optional ByVal ReadOnlyRecommended As Object = Nothing, Optional ByVal CreateBackup As Object = Nothing, Optional ByVal AccessMode As XlSaveAsAccessMode = XlSaveAsAccessMode.xlNoChange, Optional ByVal ConflictResolution As Object = Nothing, Optional ByVal AddToMru As Object = Nothing, Optional ByVal TextCodepage As Object = Nothing, Optional ByVal TextVisualLayout As Object = Nothing, Optional ByVal Local As Object = Nothing)
            FullName = CStr(Filename)
            Save()
        End Sub

        Public Sub Save()
            Dim ax As New AxOWC11.AxSpreadsheet()
            _sheets.CopyTo(ax)
            IO.File.WriteAllText(Local(FullName), ax.XMLData)
            Saved = True
        End Sub

        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing, Optional ByVal Filename As Object = Nothing, Optional ByVal RouteWorkbook As Object = Nothing)
            ' Without SaveChanges, changes are dropped with no prompt, and the workbook stays in
            ' Workbooks and stays active, unlike Excel, which removes a closed workbook from the
            ' collection.
            If SaveChanges IsNot Nothing AndAlso CBool(SaveChanges) Then
                If Filename IsNot Nothing Then FullName = CStr(Filename)
                Save()
            End If
        End Sub
    End Class

    Public Class Workbook
        Inherits _Workbook
        Friend Sub New(ByVal app As Application)
            MyBase.New(app)
        End Sub
    End Class

    Public Class Sheets
        Inherits OWC11.Worksheets
        Friend Sub New(ByVal app As Application)
            MyBase.New(app)
            NewSheet = Function(o, n) New Worksheet(o, n)
        End Sub

        Friend ReadOnly Property Current As OWC11.Worksheet
            Get
                Return Active
            End Get
        End Property

        ' Through an OWC11 control, which reads and writes SpreadsheetML.
        Friend Sub CopyFrom(ByVal ax As AxOWC11.AxSpreadsheet)
            Clear()
            For Each src As OWC11.Worksheet In ax.Worksheets
                Dim ws As OWC11.Worksheet = Add()
                ws.Name = src.Name
                src.UsedRange.Copy(ws.Range("A1"))
            Next
        End Sub

        Friend Sub CopyTo(ByVal ax As AxOWC11.AxSpreadsheet)
            Dim first As Boolean = True
            For Each ws As OWC11.Worksheet In Me
                Dim dst As OWC11.Worksheet = If(first, ax.ActiveSheet, ax.Worksheets.Add())
                first = False
                dst.Name = ws.Name
                ws.UsedRange.Copy(dst.Range("A1"))
            Next
        End Sub
    End Class

    Public Class Worksheet
        Inherits OWC11.Worksheet
        Friend Sub New(ByVal owner As OWC11.Worksheets, ByVal name As String)
            MyBase.New(owner, name)
        End Sub

        Protected Overrides Function NewRange(ByVal row As Integer, ByVal col As Integer, ByVal lastRow As Integer, ByVal lastCol As Integer, Optional ByVal kind As OWC11.RangeKind = OWC11.RangeKind.Cells) As OWC11.Range
            Return New Range(Me, row, col, lastRow, lastCol, kind)
        End Function
    End Class

    Public Class Range
        Inherits OWC11.Range
        Friend Sub New(ByVal sheet As Worksheet, ByVal row As Integer, ByVal col As Integer, ByVal lastRow As Integer, ByVal lastCol As Integer, ByVal kind As OWC11.RangeKind)
            MyBase.New(sheet, row, col, lastRow, lastCol, kind)
        End Sub

        Public Property IndentLevel As Object
            Get
                Return Indent
            End Get
            Set(ByVal value As Object)
                Indent = value
            End Set
        End Property

        Public Shadows Sub [Select]()
            Dim app As Application = TryCast(Sheet.Application, Application)
            If app IsNot Nothing Then app.Selected = Me
        End Sub
    End Class

End Namespace
