Namespace Global.App
    Public NotInheritable Class SingletonHolder2562
        Public Shared Function GetSize(font As Font) As Single
            Return font.Size
        End Function
    End Class
End Namespace
