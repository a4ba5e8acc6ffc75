Namespace Global.App
    Public NotInheritable Class EnumeratorProvider
        ''' <summary>
        ''' Returns entries' enumerator late-bound, typed Object, so later calls stay late-bound.
        ''' </summary>
        Public Shared Function GetEnumerator(entries As Object) As Object
            Return entries.GetEnumerator()
        End Function
    End Class
End Namespace
