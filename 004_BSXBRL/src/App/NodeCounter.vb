Namespace Global.App
    Public NotInheritable Class NodeCounter
        ''' <summary>
        ''' Returns the late-bound Count of list as an Integer.
        ''' </summary>
        Public Shared Function Count(list) As Integer
            Return list.Count
        End Function
    End Class
End Namespace
