Namespace Global.App
    Public NotInheritable Class EnumeratorFactory3
        ''' <summary>
        ''' Returns items.GetEnumerator() late-bound, cast to IEnumerator at run time.
        ''' </summary>
        Public Shared Function GetEnumerator(items) As IEnumerator
            Return items.GetEnumerator()
        End Function
    End Class
End Namespace
