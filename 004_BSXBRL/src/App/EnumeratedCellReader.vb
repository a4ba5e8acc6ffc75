Namespace Global.App
    Public NotInheritable Class EnumeratedCellReader
        ''' <summary>
        ''' Returns the enumerator's Current; valid only after a MoveNext that returned True.
        ''' </summary>
        Public Shared Function GetCurrent(enumerator As Object) As Object
            Return enumerator.Current
        End Function
    End Class
End Namespace
