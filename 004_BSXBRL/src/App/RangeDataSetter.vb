Namespace Global.App
    Public NotInheritable Class RangeDataSetter
        ''' <summary>
        ''' Writes to Data, which is a different member from the Value that RangeValueWriter and
        ''' RangeWriter set.
        ''' </summary>
        Public Shared Sub SetValue(range As Object, value As Object)
            range.Data = value
        End Sub
    End Class
End Namespace
