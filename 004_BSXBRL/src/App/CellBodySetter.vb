Namespace Global.App
    Public NotInheritable Class CellBodySetter
        ''' <summary>
        ''' Forwards to the worksheet's own SetCellBody, passing address and body through unchanged.
        ''' </summary>
        Public Shared Sub SetCellBody(worksheet As Object, address As Object, body As Object)
            worksheet.SetCellBody(address, body)
        End Sub
    End Class
End Namespace
