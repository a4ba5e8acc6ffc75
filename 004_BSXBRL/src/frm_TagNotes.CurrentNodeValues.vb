' Records the text of four cells of the tree grid's current node into form fields each time a cell
' edit begins. Each value passes through the same chain of AppHelpers calls, ending in a string.
Imports Web.Ziper
Imports WebControl
Imports Brasatia.HTML
Imports Brasatia.CGST.COMMON
Imports Brasatia.CGST.DALC
Imports Brasatia.CGST.ENTITY
Imports Newtonsoft.Json
Imports BSXBRL.DTS
Partial Public Class frm_TagNotes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs before the edit starts and leaves e.Cancel untouched, so the edit always proceeds. It
    ''' reads from CalendarTree.CurrentNode rather than from the row given in e.
    ''' </summary>
    Private Sub LoadCurrentNodeValues(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles CalendarTree.CellBeginEdit

        ' The four assignments differ only in the argument passed to EnumLookup.GetInt, which
        ' supplies the cell index, and in the field that is written.
        _firstCellText = AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(326432)))))))
        _secondCellText = AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(326436)))))))
        _labelText = AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(326440)))))))

        ' Every field is overwritten on each edit start, so the values reflect the node as it
        ' stood just before the most recent edit.
        _footNoteText = AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(326444)))))))
    End Sub

End Class
