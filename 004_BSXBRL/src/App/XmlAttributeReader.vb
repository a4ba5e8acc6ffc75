Namespace Global.App
    Public NotInheritable Class XmlAttributeReader
        ''' <summary>
        ''' Calls GetAttribute on node late-bound, and name is passed through without conversion.
        ''' </summary>
        Public Shared Function GetAttribute(node As Object, name As Object) As Object
            Return node.GetAttribute(name)
        End Function
    End Class
End Namespace
