Namespace Global.App
    ''' <summary>
    ''' Returns the first node that matches the XPath, or Nothing when no node matches.
    ''' </summary>
    Public NotInheritable Class SingleNodeSelector
        Public Shared Function SelectNode(node As Object, xpath As Object) As Object
            Return node.SelectSingleNode(xpath)
        End Function
    End Class
End Namespace
