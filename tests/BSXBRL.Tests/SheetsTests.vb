Imports System.Reflection
Imports System.Windows.Forms
Imports BSXBRL
Imports Xunit

''' <summary>The table sheet (issue 14): a value taken from the linked document is added into the chosen cell.</summary>
Public Class SheetsTests
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    <Fact>
    Public Sub AddPutsTheDocumentValueOnTopOfTheCellAndRecordsItsSource()
        Using form As New ReoGridForm()
            Dim grid As unvell.ReoGrid.ReoGridControl = CType(GetType(ReoGridForm).GetProperty("ReoGridControl1", Flags).GetValue(form), unvell.ReoGrid.ReoGridControl)
            Dim cell As unvell.ReoGrid.Cell = grid.CurrentWorksheet.Cells(3, 2)
            cell.Data = "100"
            ' What LoadSelection leaves behind when the user picks a value in the linked document.
            GetType(ReoGridForm).GetField("_activeCell2", Flags).SetValue(form, cell)
            GetType(ReoGridForm).GetField("_cellData", Flags).SetValue(form, "025.5")
            GetType(ReoGridForm).GetField("_cellRef", Flags).SetValue(form, "Sheet1!D7")
            Dim add As Button = CType(GetType(ReoGridForm).GetProperty("Button7", Flags).GetValue(form), Button)
            GetType(Button).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(add, {EventArgs.Empty})
            Assert.Equal("125.5", CStr(cell.Data))
            Dim source As CellDetails = CType(CType(cell.Tag, ArrayList)(0), CellDetails)
            Assert.Equal("25.5", source.CellData)
            Assert.Equal("Sheet1!D7", source.CellRef)
        End Using
    End Sub

    <Fact>
    Public Sub EditingTheColumn6CellOfARowSetsItsStatusOnce()
        Using form As New ReoGridForm()
            Dim sheet As unvell.ReoGrid.Worksheet = CType(GetType(ReoGridForm).GetProperty("ReoGridControl1", Flags).GetValue(form), unvell.ReoGrid.ReoGridControl).CurrentWorksheet
            ' A row whose element has a parent, selected over twelve cells.
            sheet.Cells(1, 0).Tag = New ElementNode() With {.ParentNode = New ElementNode()}
            GetType(ReoGridForm).GetField("_selectedRange", Flags).SetValue(form, sheet.Ranges(1, 0, 1, 12))
            sheet.Cells(1, 8).Data = "-"
            sheet.Cells(1, 6).Data = "5"
            ' Each pass writes the status once; a second write means the cell is processed again.
            Dim writes As Integer = 0
            AddHandler sheet.CellDataChanged, Sub(s, ev)
                                                  writes += 1
                                                  If writes > 1 Then Throw New InvalidOperationException("processed again")
                                              End Sub
            GetType(ReoGridForm).GetMethod("ProcessCell", Flags).Invoke(form, {sheet.Cells(1, 6)})
            Assert.Equal("Continuously meets the criteria ", CStr(sheet.Cells(1, 10).Data))
        End Using
    End Sub
End Class
