Namespace Global.App
    Public NotInheritable Class SheetColumnsGetter
        ''' <summary>
        ''' Returns the worksheet's Columns member, looked up when it is called.
        ''' </summary>
        Public Shared Function GetColumns(worksheet As Object) As Object
            Return worksheet.Columns
        End Function
    End Class
End Namespace
