Namespace Global.App
    Public NotInheritable Class InteriorGetter
        Public Shared Function GetInterior(range)
            ' The returned Interior is the object the other Interior helpers read and write.
            Return range.Interior
        End Function
    End Class
End Namespace
