Namespace Global.App
    Public NotInheritable Class ViewTableBuilder
        Public Shared Function ToTable(view As Object, distinct As Boolean, columns As String()) As DataTable
            ' With distinct True, rows that are equal in every listed column collapse into one, so
            ' A,1 / A,1 / B,2 give two rows; SelectDistinct is identical.
            Return view.ToTable(distinct, columns)
        End Function
        Public Shared Function SelectDistinct(view As Object, distinct As Boolean, columns As String()) As DataTable
            Return view.ToTable(distinct, columns)
        End Function
    End Class
End Namespace
