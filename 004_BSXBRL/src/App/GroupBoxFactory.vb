Namespace Global.App
    Public NotInheritable Class GroupBoxFactory
        ''' <summary>
        ''' Both functions create a new, empty GroupBox on each call; the caller must still add it
        ''' to a container's Controls.
        ''' </summary>
        Public Shared Function Create() As GroupBox
            Return New GroupBox()
        End Function
        Public Shared Function CreateGroupBox() As GroupBox
            Return New GroupBox()
        End Function
    End Class
End Namespace
