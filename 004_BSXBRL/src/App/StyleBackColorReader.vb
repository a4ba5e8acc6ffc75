Namespace Global.App
    ''' <summary>
    ''' GetValue, Convert and ToValue all return the style's BackColor as Object, and none of them
    ''' transforms the value.
    ''' </summary>
    Public NotInheritable Class StyleBackColorReader
        Public Shared Function GetValue(style As Object) As Object
            Return style.BackColor
        End Function
        Public Shared Function Convert(style As Object) As Object
            Return style.BackColor
        End Function
        Public Shared Function ToValue(style As Object) As Object
            Return style.BackColor
        End Function
    End Class
End Namespace
