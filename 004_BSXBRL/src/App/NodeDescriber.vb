Namespace Global.App
    Public NotInheritable Class NodeDescriber
        ''' <summary>A taxonomy node's description.</summary>
        Public Shared Function GetDescription(node As Object) As String
            ' Late-bound read of Description; a non-string value is converted to String.
            Return node.Description
        End Function
    End Class
End Namespace
