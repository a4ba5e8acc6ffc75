Namespace Global.App
    Public NotInheritable Class NodeHrefReader
        Public Shared Function GetHref(node As Object) As Object
            ' Reads Tag too, exactly as NodeElementReader does.
            Return node.Tag
        End Function
    End Class
End Namespace
