Namespace Global.App
    ''' <summary>
    ''' Refresh and Update both call Refresh, Recalculate and Calculate both call Calculate, and
    ''' Release disposes the spreadsheet. After Release, none of the other methods can be used on
    ''' that object.
    ''' </summary>
    Public NotInheritable Class SpreadsheetRefresher
        Public Shared Sub Refresh(spreadsheet As Object)
            spreadsheet.Refresh()
        End Sub
        Public Shared Sub Update(spreadsheet As Object)
            spreadsheet.Refresh()
        End Sub
        Public Shared Sub Recalculate(spreadsheet As Object)
            spreadsheet.Calculate()
        End Sub
        Public Shared Sub Calculate(spreadsheet As Object)
            spreadsheet.Calculate()
        End Sub
        Public Shared Sub Release(spreadsheet As Object)
            spreadsheet.Dispose()
        End Sub
    End Class
End Namespace
