Namespace Global.App
    Public NotInheritable Class RangeArgsReader
        ''' <summary>
        ''' Reads the Range member of args through late binding. Nothing about args is checked
        ''' first.
        ''' </summary>
        Public Shared Function GetRange(args As Object) As Object
            Return args.Range
        End Function
    End Class
End Namespace
