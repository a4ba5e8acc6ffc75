Namespace Global.App
    Public NotInheritable Class Panel2Accessor
        ''' <summary>
        ''' GetPanel and GetPanel2 both return the container's Panel2, untyped.
        ''' </summary>
        Public Shared Function GetPanel(split)
            Return split.Panel2
        End Function
        Public Shared Function GetPanel2(split)
            Return split.Panel2
        End Function
    End Class
End Namespace
