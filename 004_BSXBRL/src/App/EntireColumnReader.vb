Namespace Global.App
    Public NotInheritable Class EntireColumnReader
        ''' <summary>
        ''' GetColumns and Resolve both return the range's EntireColumn, read late-bound and
        ''' unconverted.
        ''' </summary>
        Public Shared Function GetColumns(range)
            Return range.EntireColumn
        End Function
        Public Shared Function Resolve(range)
            Return range.EntireColumn
        End Function
    End Class
End Namespace
