Namespace Global.App
    Public NotInheritable Class ActiveSheetRangeSelector
        ''' <summary>
        ''' Restore and Apply run the same call: the address is looked up on the active sheet's
        ''' Range and then selected. The intended sheet must already be active.
        ''' </summary>
        Public Shared Sub Restore(spreadsheet As Object, address As Object)
            spreadsheet.ActiveSheet.Range(address).Select()
        End Sub
        Public Shared Sub Apply(spreadsheet As Object, address As Object)
            spreadsheet.ActiveSheet.Range(address).Select()
        End Sub
    End Class
End Namespace
