Namespace Global.App
    Public NotInheritable Class SharedInstanceType081
        Public Shared Function GetSize(header As Object) As Integer
            Return header.Height
        End Function
        Public Shared Function GetHeight(header As Object) As Integer
            Return header.Height
        End Function
    End Class
End Namespace
