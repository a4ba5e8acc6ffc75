Namespace Global.App
    Public NotInheritable Class ActiveSheetSetter
        ''' <summary>
        ''' Both methods assign the ActiveWorksheet property of the passed collection.
        ''' SetActiveSheet does exactly the same assignment under a second name.
        ''' </summary>
        Public Shared Sub SetActiveWorksheet(worksheets As Object, sheet As Object)
            worksheets.ActiveWorksheet = sheet
        End Sub
        Public Shared Sub SetActiveSheet(worksheets As Object, sheet As Object)
            worksheets.ActiveWorksheet = sheet
        End Sub
    End Class
End Namespace
