Namespace Global.App
    Public NotInheritable Class SingletonHolder357
        Public Shared Function GetRange(args As Object) As Object
            Return args.Range
        End Function
    End Class
End Namespace
