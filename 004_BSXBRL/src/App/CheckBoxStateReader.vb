Namespace Global.App
    Public NotInheritable Class CheckBoxStateReader
        ''' <summary>
        ''' Both methods read Checked and convert it to Boolean on return.
        ''' </summary>
        Public Shared Function IsChecked(checkBox As Object) As Boolean
            Return checkBox.Checked
        End Function
        Public Shared Function GetChecked(checkBox As Object) As Boolean
            Return checkBox.Checked
        End Function
    End Class
End Namespace
