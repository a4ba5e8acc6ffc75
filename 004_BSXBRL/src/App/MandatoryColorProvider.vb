Namespace Global.App
    Public NotInheritable Class MandatoryColorProvider
        Public Shared Function GetColor() As Color
            ' Returns the fixed color that marks mandatory fields.
            Return Color.MistyRose
        End Function
        Public Shared Function GetValue() As Color
            ' Delegates to GetColor so both names stay in step.
            Return GetColor()
        End Function
    End Class
End Namespace
