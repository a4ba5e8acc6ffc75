Namespace Global.App
    Public NotInheritable Class WorksheetProtector
        ''' <summary>
        ''' Passes password and permissions unchanged to the sheet's own Protect, resolved at run
        ''' time. SetSheetSecure makes the same call.
        ''' </summary>
        Public Shared Sub Protect(sheet As Object, password As Object, permissions As Object)
            sheet.Protect(password, permissions)
        End Sub
        Public Shared Sub SetSheetSecure(sheet As Object, password As Object, permissions As Object)
            sheet.Protect(password, permissions)
        End Sub
    End Class
End Namespace
