Namespace Global.App
    ''' <summary>Hands back a value from a table that is not part of the source: the empty value (Nothing).</summary>
    Public NotInheritable Class RowActionTargetReader
        Public Shared Function GetValue(ByVal worksheet As Object) As Object
            Return Nothing
        End Function
    End Class
End Namespace
