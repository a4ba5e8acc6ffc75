Namespace Global.App
    ''' <summary>
    ''' Reads the spreadsheet object's ActiveCell Address or ActiveSheet Name through run-time
    ''' member lookup, since the parameter is typed Object; ReadText, GetActiveAddress and
    ''' GetAddress are identical, each returning that address.
    ''' </summary>
    Public NotInheritable Class ActiveCellAddressReader
        Public Shared Function ReadText(spreadsheet As Object) As String
            Return spreadsheet.ActiveCell.Address
        End Function
        Public Shared Function GetActiveAddress(spreadsheet As Object) As String
            Return spreadsheet.ActiveCell.Address
        End Function
        Public Shared Function GetAddress(spreadsheet As Object) As String
            Return spreadsheet.ActiveCell.Address
        End Function
        Public Shared Function GetName(spreadsheet As Object) As String
            Return spreadsheet.ActiveSheet.Name
        End Function
    End Class
End Namespace
