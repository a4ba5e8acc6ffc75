Namespace Global.App
    Public NotInheritable Class CheckedSetter
        ''' <summary>
        ''' Assigns Checked; value is converted at run time to the property's type.
        ''' </summary>
        Public Shared Sub Apply(control, value)
            control.Checked = value
        End Sub
    End Class
End Namespace
