Namespace Global.App
    Public NotInheritable Class SheetSelectionRangeReader
        ''' <summary>
        ''' Returns the worksheet's SelectionRange as it stands when the call is made.
        ''' </summary>
        Public Shared Function GetSelection(worksheet As Object) As Object
            Return worksheet.SelectionRange
        End Function
        ''' <summary>
        ''' Returns the EndPos member of the current selection range, read when the call is made.
        ''' </summary>
        Public Shared Function GetEndPosition(worksheet As Object) As Object
            Return worksheet.SelectionRange.EndPos
        End Function
    End Class
End Namespace
