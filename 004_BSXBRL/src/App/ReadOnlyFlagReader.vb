Namespace Global.App
    Public NotInheritable Class ReadOnlyFlagReader
        Public Shared Function GetFlag(textBox As Object) As Boolean
            ' Reads ReadOnly and converts it to Boolean. A value VB cannot convert throws
            ' InvalidCastException.
            Return textBox.ReadOnly
        End Function
    End Class
End Namespace
