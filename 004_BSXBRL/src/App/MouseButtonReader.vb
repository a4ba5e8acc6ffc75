Namespace Global.App
    Public NotInheritable Class MouseButtonReader
        ''' <summary>
        ''' Late-bound read of the argument's Button property, returned unconverted.
        ''' </summary>
        Public Shared Function GetButton(e As Object) As Object
            Return e.Button
        End Function
    End Class
End Namespace
