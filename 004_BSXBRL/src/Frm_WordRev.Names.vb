Imports AdvancedDataGridView

''' <summary>
''' Names and small helpers Frm_WordRev reads bare. The code shows no value for the table and
''' column names: each is its own name.
''' </summary>
Partial Class Frm_WordRev
    Private Const _Tabel_Document As String = "_Tabel_Document"
    Private Const _Table_AccountTitle As String = "_Table_AccountTitle"
    Private Const _Table_Relationship As String = "_Table_Relationship"
    Private Const _COLUMN_DESCRIPTION As String = "_COLUMN_DESCRIPTION"
    Private Const _COLUMN_DOCUMENTELEMENT As String = "_COLUMN_DOCUMENTELEMENT"
    Private Const _COLUMN_ELEMENTID As String = "_COLUMN_ELEMENTID"
    Private Const _COLUMN_NOTESUNIQUEREFERENCE As String = "_COLUMN_NOTESUNIQUEREFERENCE"
    Private Const _COLUMN_REPORTNAME As String = "_COLUMN_REPORTNAME"
    Private Const _COLUMN_REPORTSHEETNAME As String = "_COLUMN_REPORTSHEETNAME"
    Private Const _COLUMN_TAGLABEL As String = "_COLUMN_TAGLABEL"
    Private Const _COLUMN_UNIQUEREFERENCE As String = "_COLUMN_UNIQUEREFERENCE"
    ''' <summary>The marker a narrative reference carries.</summary>
    Private Const _INDICATOR_Narrative As String = "_INDICATOR_Narrative"
    ''' <summary>Whether the form maps notes (0) or line items (GIVALUE_LINEITEM).</summary>
    Private Const GIVALUE_LINEITEM As Integer = 1
    Private giNoteOrLineItem As Integer
    ''' <summary>The financial report type ("cpr" keeps the mapping view when the root row is clicked).</summary>
    Private giFRType As String = ""
    Private Const ivalueeight As Integer = 8
    ''' <summary>The caption of the form's message boxes: a text the code does not show.</summary>
    Private Const str_Product_short_name As String = ""
    Private ReadOnly ExcelOBJ As New SpreadsheetFiles

    ''' <summary>Leaves mapping: the root row of the financial tree is not dragged, so its selection is cleared.</summary>
    Private Sub HideLeaveMapping()
        tgv_Financial.ClearSelection()
    End Sub

    ''' <summary>The stored line, or 133 (the value that is not applied) when it is empty.</summary>
    Private Function CheckEmptyField(ByVal text As String) As String
        Return If(Trim(text) = "", "133", text)
    End Function

    Private Sub LoadExcelDocument(ByVal sheet As AxOWC11.AxSpreadsheet, ByVal path As String)
        sheet.LoadDocument(path)
    End Sub

    ''' <summary>The spreadsheet file steps of the document view.</summary>
    Private Class SpreadsheetFiles
        ''' <summary>The path in its full, normalised form.</summary>
        Public Function dirreplace(ByVal path As String) As String
            Return IO.Path.GetFullPath(path)
        End Function
        Public Function LoadWorkBooks(ByVal sheet As AxOWC11.AxSpreadsheet) As AxOWC11.AxSpreadsheet
            Return sheet
        End Function
        ''' <summary>Shows the workbook's first sheet; the stand-in spreadsheet has no other views.</summary>
        Public Sub ExcelWorkbookActivate(ByVal book As AxOWC11.AxSpreadsheet, ByVal view As Integer)
            If book.Worksheets.Count > 0 Then book.Worksheets(1).Activate()
        End Sub
    End Class
End Class

''' <summary>Finding a taxonomy node by the text of one of its cells, to scroll to it or select it.</summary>
Public Module gloAppearance
    Public Sub ScrollToNode(ByVal grid As TreeGridView, ByVal text As String)
        Dim node As TreeGridNode = FindNode(grid.Nodes, text)
        If node IsNot Nothing AndAlso node.RowIndex >= 0 Then grid.FirstDisplayedScrollingRowIndex = node.RowIndex
    End Sub

    Public Sub SelectNode(ByVal grid As TreeGridView, ByVal text As String)
        Dim node As TreeGridNode = FindNode(grid.Nodes, text)
        If node IsNot Nothing AndAlso node.RowIndex >= 0 Then grid.CurrentCell = node.Cells(0)
    End Sub

    Private Function FindNode(ByVal nodes As TreeGridNodeCollection, ByVal text As String) As TreeGridNode
        For Each n As TreeGridNode In nodes
            For Each c As DataGridViewCell In n.Cells
                If c.Value IsNot Nothing AndAlso CStr(c.Value) = text Then Return n
            Next
            Dim found As TreeGridNode = FindNode(n.Nodes, text)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function
End Module
