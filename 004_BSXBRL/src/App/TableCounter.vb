Namespace Global.App
    ''' <summary>
    ''' GetCount and Count both return the collection's Count converted to Integer, so an empty
    ''' collection gives 0.
    ''' </summary>
    Public NotInheritable Class TableCounter
        Public Shared Function GetCount(tables) As Integer
            Return tables.Count
        End Function
        Public Shared Function Count(tables) As Integer
            Return tables.Count
        End Function
    End Class
End Namespace
