Namespace Global.App
    Public NotInheritable Class MouseArgsReader
        ''' <summary>
        ''' Late-bound read of the click count, for example 2 for a double click.
        ''' </summary>
        Public Shared Function GetValue(e) As Integer
            Return e.Clicks
        End Function
    End Class
End Namespace
