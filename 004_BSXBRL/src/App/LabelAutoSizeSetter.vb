Namespace Global.App
    Public NotInheritable Class LabelAutoSizeSetter
        ''' <summary>
        ''' SetAutoSize and Apply are identical. With AutoSize on, a label resizes to its text and
        ''' ignores a set Size.
        ''' </summary>
        Public Shared Sub SetAutoSize(control, value)
            control.AutoSize = value
        End Sub
        Public Shared Sub Apply(control, value)
            control.AutoSize = value
        End Sub
    End Class
End Namespace
