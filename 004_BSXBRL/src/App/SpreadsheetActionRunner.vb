Namespace Global.App
    ''' <summary>
    ''' Each method makes one late-bound call on a spreadsheet object. Protect locks the active
    ''' sheet, unSelectShapes moves the selection to cell A1 of the active sheet, Execute
    ''' recalculates, and ShowSheet activates the active sheet. Release disposes the object, after
    ''' which it must not be used.
    ''' </summary>
    Public NotInheritable Class SpreadsheetActionRunner
        Public Shared Sub Protect(spreadsheet As Object)
            spreadsheet.ActiveSheet.Protect()
        End Sub
        Public Shared Sub Save(spreadsheet As Object)
            spreadsheet.Save()
        End Sub
        Public Shared Sub unSelectShapes(spreadsheet As Object)
            spreadsheet.ActiveSheet.Range("A1").Select()
        End Sub
        Public Shared Sub Execute(spreadsheet As Object)
            spreadsheet.Calculate()
        End Sub
        Public Shared Sub Release(spreadsheet As Object)
            spreadsheet.Dispose()
        End Sub
        Public Shared Sub ShowSheet(spreadsheet As Object)
            spreadsheet.ActiveSheet.Activate()
        End Sub
    End Class
End Namespace
