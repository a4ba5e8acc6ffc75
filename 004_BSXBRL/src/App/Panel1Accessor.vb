Namespace Global.App
    Public NotInheritable Class Panel1Accessor
        ''' <summary>
        ''' GetPanel and GetPanel1 both return the container's Panel1, untyped.
        ''' </summary>
        Public Shared Function GetPanel(split)
            Return split.Panel1
        End Function
        Public Shared Function GetPanel1(split)
            Return split.Panel1
        End Function
    End Class
End Namespace
