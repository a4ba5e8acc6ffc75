Namespace Global.App
    Public NotInheritable Class SheetRowGetter
        ''' <summary>
        ''' Returns the row at index, which is passed unconverted to the sheet's Rows member.
        ''' </summary>
        Public Shared Function GetRow(sheet As Object, index As Object) As Object
            Return sheet.Rows(index)
        End Function
    End Class
End Namespace
