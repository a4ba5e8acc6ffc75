Namespace Global.App
    Public NotInheritable Class ReportBuilderFactory
        Public Shared Function Create() As System.Text.StringBuilder
            ' Each call returns a new, empty StringBuilder. Create and CreateBuilder behave the
            ' same.
            Return New System.Text.StringBuilder()
        End Function
        Public Shared Function CreateBuilder() As System.Text.StringBuilder
            Return New System.Text.StringBuilder()
        End Function
    End Class
End Namespace
