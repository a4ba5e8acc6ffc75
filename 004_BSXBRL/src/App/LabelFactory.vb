Namespace Global.App
    Public NotInheritable Class LabelFactory
        ''' <summary>
        ''' Both factories return a new, unparented Label. It appears only after it is added to a
        ''' container's Controls.
        ''' </summary>
        Public Shared Function CreateLabel() As Label
            Return New Label()
        End Function
        Public Shared Function Create() As Label
            Return New Label()
        End Function
    End Class
End Namespace
