Namespace Global.App
    Public NotInheritable Class SingletonHolder162
        Public Shared Sub wuo(spreadsheet As Object, address As Object)
            spreadsheet.ActiveSheet.Range(address).Select()
        End Sub
        Public Shared Sub Restore(spreadsheet As Object, address As Object)
            spreadsheet.ActiveSheet.Range(address).Select()
        End Sub
        Public Shared Sub Apply(spreadsheet As Object, address As Object)
            spreadsheet.ActiveSheet.Range(address).Select()
        End Sub
    End Class
End Namespace
