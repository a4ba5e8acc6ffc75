Imports System.Reflection
Imports System.Windows.Forms
Imports BSXBRL
Imports Xunit

''' <summary>The table sheet (issue 14): a value taken from the linked document is added into the chosen cell.</summary>
Public Class SheetsTests
    ''' <summary>
    ''' One mask covers public and non-public instance members, so the same Flags finds designer
    ''' properties and private fields alike.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    <Fact>
    Public Sub AddPutsTheDocumentValueOnTopOfTheCellAndRecordsItsSource()
        Using form As New ReoGridForm()
            Dim grid As unvell.ReoGrid.ReoGridControl = CType(GetType(ReoGridForm).GetProperty("ReoGridControl1", Flags).GetValue(form), unvell.ReoGrid.ReoGridControl)
            Dim cell As unvell.ReoGrid.Cell = grid.CurrentWorksheet.Cells(3, 2)
            cell.Data = "100"
            ' What LoadSelection leaves behind when the user picks a value in the linked document.
            GetType(ReoGridForm).GetField("_activeCell2", Flags).SetValue(form, cell)
            ' The leading zero is deliberate. The cell must end as 100 + 25.5 = "125.5" and the
            ' source record as "25.5", so the value is expected to be read as a number before it
            ' is stored.
            GetType(ReoGridForm).GetField("_cellData", Flags).SetValue(form, "025.5")
            GetType(ReoGridForm).GetField("_cellRef", Flags).SetValue(form, "Sheet1!D7")
            Dim add As Button = CType(GetType(ReoGridForm).GetProperty("Button7", Flags).GetValue(form), Button)
            ' OnClick is protected, so it is invoked by reflection to raise Click as a user click
            ' would, without showing the form.
            GetType(Button).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(add, {EventArgs.Empty})
            Assert.Equal("125.5", CStr(cell.Data))
            ' The cell's Tag is expected to be an ArrayList whose first item is the CellDetails of
            ' the taken value.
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
            ' Ranges(1, 0, 1, 12) is row 1 from column 0, one row by twelve columns.
            GetType(ReoGridForm).GetField("_selectedRange", Flags).SetValue(form, sheet.Ranges(1, 0, 1, 12))
            ' Both cells are written before the handler is attached, so these two writes are not
            ' counted.
            sheet.Cells(1, 8).Data = "-"
            sheet.Cells(1, 6).Data = "5"
            ' Each pass writes the status once; a second write means the cell is processed again.
            Dim writes As Integer = 0
            ' A second change throws inside ProcessCell. The exception then surfaces from Invoke
            ' as a TargetInvocationException and fails the test.
            AddHandler sheet.CellDataChanged, Sub(s, ev)
                                                  writes += 1
                                                  If writes > 1 Then Throw New InvalidOperationException("processed again")
                                              End Sub
            ' ProcessCell is given the column-6 cell, and the status is read back from column 10
            ' of the same row.
            GetType(ReoGridForm).GetMethod("ProcessCell", Flags).Invoke(form, {sheet.Cells(1, 6)})
            ' The expected text ends with a space, and the comparison is exact.
            Assert.Equal("Continuously meets the criteria ", CStr(sheet.Cells(1, 10).Data))
        End Using
    End Sub

    <Fact>
    Public Sub Reo2SaveReplacesTheTablesRowsWithTheFilledCells()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "reo2" & Guid.NewGuid().ToString("N") & ".mdb")
        IO.File.WriteAllBytes(file, New Byte() {}) ' an empty file is an empty database to the Jet stand-in
        Using con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & file)
            con.Open()
            ' Only the columns the save and the final query use are created.
            Call New OleDbCommand("CREATE TABLE TDDX_DATA (TDDX_TYPE TEXT(255), TDDX_ELM_ID TEXT(255), TDDX_TABLE TEXT(255), HORIZONTAL_TABLE TEXT(255), TDDX_VALUES TEXT(255), TDDX_INDENT LONG)", con).ExecuteNonQuery()
            ' The seeded Segments row holds '400'. Reading '500' afterwards shows the row was
            ' replaced rather than left beside a new one.
            Call New OleDbCommand("INSERT INTO TDDX_DATA VALUES ('Revenue', '1', 'Segments', NULL, '400', 0)", con).ExecuteNonQuery()
        End Using
        Dim settings As Type = GetType(frm_reo2).Assembly.GetType("App.AppSettings")
        ' The current ConnectionString is kept so the Finally block can put it back for later
        ' tests.
        Dim oldConnection As Object = settings.GetField("ConnectionString").GetValue(Nothing)
        settings.GetField("ConnectionString").SetValue(Nothing, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=")
        settings.GetField("SourcePath").SetValue(Nothing, file)
        Try
            ' Both resources are disposed in reverse order, so the closer goes before the form.
            Using form As New frm_reo2(), closer As New DialogCloser(form)
                Dim sheet As unvell.ReoGrid.Worksheet = CType(GetType(frm_reo2).GetProperty("ReoGridControl1", Flags).GetValue(form), unvell.ReoGrid.ReoGridControl).CurrentWorksheet
                ' What AddTables leaves: the corner cell, the cursors one past the data region, a tagged entry cell.
                GetType(frm_reo2).GetField("TableName", Flags).SetValue(form, "Segments")
                ' With the corner at (0, 0) and the cursors at row 3 and column 2, cell (1, 1)
                ' lies inside the data region.
                GetType(frm_reo2).GetField("CellLast", Flags).SetValue(form, sheet.Cells(0, 0))
                GetType(frm_reo2).GetField("RowIndex", Flags).SetValue(form, 3)
                GetType(frm_reo2).GetField("ColIndex", Flags).SetValue(form, 2)
                ' The Tag pairs a list of element nodes, whose second node names Revenue, with
                ' "1". These match TDDX_TYPE and TDDX_ELM_ID of the seeded row.
                sheet.Cells(1, 1).Tag = New ArrayList From {New List(Of ElementNode) From {New ElementNode(), New ElementNode() With {.ElementName = "Revenue"}}, "1"}
                sheet.Cells(1, 1).Data = "500"
                Dim save As Button = CType(GetType(frm_reo2).GetProperty("btn_Save", Flags).GetValue(form), Button)
                GetType(Button).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(save, {EventArgs.Empty})
            End Using
        Finally
            settings.GetField("ConnectionString").SetValue(Nothing, oldConnection)
            settings.GetField("SourcePath").SetValue(Nothing, "")
            ' The server's connections are closed so the file can be opened afresh for the check.
            Call New RemoteClass.RemoteServer().CloseConnections()
        End Try
        Using con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & file)
            con.Open()
            ' ExecuteScalar reads only the first matching row's value.
            Assert.Equal("500", CStr(New OleDbCommand("SELECT TDDX_VALUES FROM TDDX_DATA WHERE TDDX_TABLE = 'Segments'", con).ExecuteScalar()))
        End Using
    End Sub

    <Fact>
    Public Sub Reo2SaveShowsTheErrorOfACellItCannotSave()
        Using form As New frm_reo2(), closer As New DialogCloser(form)
            Dim sheet As unvell.ReoGrid.Worksheet = CType(GetType(frm_reo2).GetProperty("ReoGridControl1", Flags).GetValue(form), unvell.ReoGrid.ReoGridControl).CurrentWorksheet
            ' The same cursors are set as in the save test, but without TableName or any tagged
            ' cell.
            GetType(frm_reo2).GetField("CellLast", Flags).SetValue(form, sheet.Cells(0, 0))
            GetType(frm_reo2).GetField("RowIndex", Flags).SetValue(form, 3)
            GetType(frm_reo2).GetField("ColIndex", Flags).SetValue(form, 2)
            ' A value typed into a cell of the data region that carries no element.
            sheet.Cells(1, 1).Data = "500"
            Dim save As Button = CType(GetType(frm_reo2).GetProperty("btn_Save", Flags).GetValue(form), Button)
            GetType(Button).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(save, {EventArgs.Empty})
            ' Exactly one window must be closed: the error shown for the cell the save cannot
            ' store.
            Assert.Single(closer.Closed)
        End Using
    End Sub
End Class
