Namespace Global.App
    Public NotInheritable Class SheetNameSetter
        ''' <summary>
        ''' Renames the worksheet by assigning to its Name member at run time.
        ''' </summary>
        Public Shared Sub SetSheetName(worksheet As Object, name As Object)
            worksheet.Name = name
        End Sub
    End Class
End Namespace
