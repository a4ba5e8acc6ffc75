Namespace Global.App
    Public NotInheritable Class HashtableFactory
        Public Shared Function Create() As Hashtable
            ' Uses default key equality, so String keys compare case-sensitively.
            Return New Hashtable()
        End Function
    End Class
End Namespace
