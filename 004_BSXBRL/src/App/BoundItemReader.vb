Namespace Global.App
    Public NotInheritable Class BoundItemReader
        ''' <summary>
        ''' GetItem, GetDataBoundItem and GetBoundItem all return the row's DataBoundItem, which is
        ''' the source object behind a bound grid row. The late-bound property is read unchanged, so
        ''' a row without a bound item yields whatever the row reports.
        ''' </summary>
        Public Shared Function GetItem(row As Object) As Object
            Return row.DataBoundItem
        End Function
        Public Shared Function GetDataBoundItem(row As Object) As Object
            Return row.DataBoundItem
        End Function
        Public Shared Function GetBoundItem(row As Object) As Object
            Return row.DataBoundItem
        End Function
    End Class
End Namespace
