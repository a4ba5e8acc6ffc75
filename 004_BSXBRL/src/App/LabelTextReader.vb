Namespace Global.App
    Public NotInheritable Class LabelTextReader
        ''' <summary>
        ''' Reads Text by late binding.
        ''' </summary>
        Public Shared Function GetText(label As Object) As String
            Return label.Text
        End Function
    End Class
End Namespace
