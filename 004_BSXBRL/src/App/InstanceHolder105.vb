Namespace Global.App
    Public NotInheritable Class InstanceHolder105
        Public Shared Sub SelectRange(sheet, address)
            sheet.SelectRange(address)
        End Sub
    End Class
End Namespace
