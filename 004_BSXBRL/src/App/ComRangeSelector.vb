Namespace Global.App
    Public NotInheritable Class ComRangeSelector
        ''' <summary>
        ''' Calls Select() on the range object at run time; Invoke makes the same call.
        ''' </summary>
        Public Shared Sub SelectRange(range)
            range.Select()
        End Sub
        Public Shared Sub Invoke(range)
            range.Select()
        End Sub
    End Class
End Namespace
