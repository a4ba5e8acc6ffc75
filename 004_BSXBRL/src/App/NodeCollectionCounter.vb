Namespace Global.App
    Public NotInheritable Class NodeCollectionCounter
        ''' <summary>
        ''' Count, CountOf and GetCount all return list's late-bound Count. A list of Nothing raises
        ''' an exception rather than yielding zero.
        ''' </summary>
        Public Shared Function Count(list As Object) As Integer
            Return list.Count
        End Function
        Public Shared Function CountOf(list As Object) As Integer
            Return list.Count
        End Function
        Public Shared Function GetCount(list As Object) As Integer
            Return list.Count
        End Function
    End Class
End Namespace
