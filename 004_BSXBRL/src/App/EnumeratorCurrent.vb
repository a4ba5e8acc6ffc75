Namespace Global.App
    Public NotInheritable Class EnumeratorCurrent
        ''' <summary>
        ''' Both methods return Current unchanged; read it only after a MoveNext that returned True.
        ''' </summary>
        Public Shared Function GetCurrent(enumerator)
            Return enumerator.Current
        End Function
        Public Shared Function Current(enumerator)
            Return enumerator.Current
        End Function
    End Class
End Namespace
