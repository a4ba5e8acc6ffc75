Namespace Global.App
    Public NotInheritable Class DateNumberConverter
        Public Shared Function Convert(number) As Long
            ' CLng rounds halves to even: 2.5 gives 2 and 3.5 gives 4.
            Return CLng(number)
        End Function
    End Class
End Namespace
