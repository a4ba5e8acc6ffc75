Namespace Global.App
    Public NotInheritable Class RangeItemCounter
        ''' <summary>
        ''' GetCount, ToInt and ToCount behave the same: each reads Count at run time and converts
        ''' it to Integer.
        ''' </summary>
        Public Shared Function GetCount(items As Object) As Integer
            Return items.Count
        End Function
        Public Shared Function ToInt(items As Object) As Integer
            Return items.Count
        End Function
        Public Shared Function ToCount(items As Object) As Integer
            Return items.Count
        End Function
    End Class
End Namespace
